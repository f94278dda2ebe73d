' Declares a managed class tied to a COM slider control. The class implements IWMPSliderCtrl,
' WMPSliderCtrl and the event interface IWMPSliderCtrlEvents_Event. Each property carries a DispId
' so that late-bound dispatch callers reach it by number, and string values are marshaled as BSTRs
' when set. As written, every getter body returns Nothing, which the language turns into the
' default of the property type, and every setter body is empty, so the class holds no state. Three
' integer enums at the end give fixed numbers for sync states, subscription download states and
' kinds of string-collection change.
Namespace WMPLib
''' <summary>
''' ComImport together with the Guid ties this class to the COM class registered under that GUID.
''' The ComSourceInterfaces string is a list of interface names, each ended by a null character,
''' which is why vbNullChar follows the single event interface named here. ClassInterfaceType.None
''' means no class interface is generated, so COM clients see only the interfaces listed in
''' Implements.
''' </summary>
<System.Runtime.InteropServices.ComImport(), _
 System.Runtime.InteropServices.GuidAttribute("F2BF2C90-405F-11D3-BB39-00A0C93CA73A"), _
 System.Runtime.InteropServices.ComSourceInterfaces("WMPLib.IWMPSliderCtrlEvents" & vbNullChar), _
 System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)> _
Public Class WMPSliderCtrlClass
    Implements IWMPSliderCtrl
    Implements WMPSliderCtrl
    Implements IWMPSliderCtrlEvents_Event

    '--------------------------------------------------------------------
    '* Properties
    '--------------------------------------------------------------------

    <System.Runtime.InteropServices.DispIdAttribute(5400)> _
    Public Overridable Property direction() As String Implements IWMPSliderCtrl.direction
        Get
            ' In a String getter, Return Nothing yields a null reference, and the empty setter
            ' below discards Value, so a write is not seen by a later read through these bodies.
            Return Nothing
        End Get
        Set(<System.Runtime.InteropServices.In(), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal Value As String)
        End Set
    End Property

    ''' <summary>
    ''' DispIds run from 5400 upward, and 5401 does not appear in this class. Dispatch callers bind
    ''' by these numbers, so each must stay as declared for a late-bound call to reach the intended
    ''' property.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(5402)> _
    Public Overridable Property slide() As Boolean Implements IWMPSliderCtrl.slide
        Get
            ' For a Boolean, Return Nothing gives False, so reading slide through this body yields
            ' False whatever was assigned.
            Return Nothing
        End Get
        Set(<System.Runtime.InteropServices.In()> ByVal Value As Boolean)
        End Set
    End Property

    <System.Runtime.InteropServices.DispIdAttribute(5403)> _
    Public Overridable Property tiled() As Boolean Implements IWMPSliderCtrl.tiled
        Get
            ' tiled follows the same pattern as slide: False on read, and the assignment is
            ' ignored.
            Return Nothing
        End Get
        Set(<System.Runtime.InteropServices.In()> ByVal Value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' The color properties take strings. On the setter, MarshalAs BStr tells the marshaler to pass
    ''' Value as a COM BSTR, and In marks the argument as flowing into the call only.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(5404)> _
    Public Overridable Property foregroundColor() As String Implements IWMPSliderCtrl.foregroundColor
        Get
            Return Nothing
        End Get
        Set(<System.Runtime.InteropServices.In(), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal Value As String)
        End Set
    End Property

    <System.Runtime.InteropServices.DispIdAttribute(5405)> _
    Public Overridable Property foregroundEndColor() As String Implements IWMPSliderCtrl.foregroundEndColor
        Get
            ' Like the other string getters, this one returns a null reference rather than an
            ' empty string, so callers that concatenate or measure the result must allow for null.
            Return Nothing
        End Get
        Set(<System.Runtime.InteropServices.In(), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal Value As String)
        End Set
    End Property

    <System.Runtime.InteropServices.DispIdAttribute(5406)> _
    Public Overridable Property backgroundColor() As String Implements IWMPSliderCtrl.backgroundColor
        Get
            Return Nothing
        End Get
        Set(<System.Runtime.InteropServices.In(), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal Value As String)
        End Set
    End Property

    <System.Runtime.InteropServices.DispIdAttribute(5407)> _
    Public Overridable Property backgroundEndColor() As String Implements IWMPSliderCtrl.backgroundEndColor
        Get
            Return Nothing
        End Get
        Set(<System.Runtime.InteropServices.In(), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal Value As String)
        End Set
    End Property

    <System.Runtime.InteropServices.DispIdAttribute(5408)> _
    Public Overridable Property disabledColor() As String Implements IWMPSliderCtrl.disabledColor
        Get
            Return Nothing
        End Get
        Set(<System.Runtime.InteropServices.In(), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal Value As String)
        End Set
    End Property

    ''' <summary>
    ''' transparencyColor is marshaled exactly like the other color strings. Nothing in these bodies
    ''' checks the format of the text.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(5409)> _
    Public Overridable Property transparencyColor() As String Implements IWMPSliderCtrl.transparencyColor
        Get
            Return Nothing
        End Get
        Set(<System.Runtime.InteropServices.In(), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal Value As String)
        End Set
    End Property

    ''' <summary>
    ''' The image properties are also plain strings, with the same BSTR and In marshaling on set. No
    ''' image is loaded or validated by this code.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(5410)> _
    Public Overridable Property foregroundImage() As String Implements IWMPSliderCtrl.foregroundImage
        Get
            Return Nothing
        End Get
        Set(<System.Runtime.InteropServices.In(), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal Value As String)
        End Set
    End Property

    <System.Runtime.InteropServices.DispIdAttribute(5411)> _
    Public Overridable Property backgroundImage() As String Implements IWMPSliderCtrl.backgroundImage
        Get
            Return Nothing
        End Get
        Set(<System.Runtime.InteropServices.In(), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal Value As String)
        End Set
    End Property

    <System.Runtime.InteropServices.DispIdAttribute(5412)> _
    Public Overridable Property backgroundHoverImage() As String Implements IWMPSliderCtrl.backgroundHoverImage
        Get
            Return Nothing
        End Get
        Set(<System.Runtime.InteropServices.In(), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal Value As String)
        End Set
    End Property

    <System.Runtime.InteropServices.DispIdAttribute(5413)> _
    Public Overridable Property disabledImage() As String Implements IWMPSliderCtrl.disabledImage
        Get
            Return Nothing
        End Get
        Set(<System.Runtime.InteropServices.In(), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal Value As String)
        End Set
    End Property

    <System.Runtime.InteropServices.DispIdAttribute(5414)> _
    Public Overridable Property thumbImage() As String Implements IWMPSliderCtrl.thumbImage
        Get
            Return Nothing
        End Get
        Set(<System.Runtime.InteropServices.In(), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal Value As String)
        End Set
    End Property

    ''' <summary>
    ''' The thumb image properties (normal, hover, down and disabled) each have their own DispId,
    ''' 5414 through 5417, in that order.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(5415)> _
    Public Overridable Property thumbHoverImage() As String Implements IWMPSliderCtrl.thumbHoverImage
        Get
            Return Nothing
        End Get
        Set(<System.Runtime.InteropServices.In(), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal Value As String)
        End Set
    End Property

    <System.Runtime.InteropServices.DispIdAttribute(5416)> _
    Public Overridable Property thumbDownImage() As String Implements IWMPSliderCtrl.thumbDownImage
        Get
            Return Nothing
        End Get
        Set(<System.Runtime.InteropServices.In(), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal Value As String)
        End Set
    End Property

    <System.Runtime.InteropServices.DispIdAttribute(5417)> _
    Public Overridable Property thumbDisabledImage() As String Implements IWMPSliderCtrl.thumbDisabledImage
        Get
            Return Nothing
        End Get
        Set(<System.Runtime.InteropServices.In(), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal Value As String)
        End Set
    End Property

    ''' <summary>
    ''' For a Single, Return Nothing gives 0.0, so min, max and value all read 0 from these bodies.
    ''' A check such as min &lt;= value &lt;= max therefore holds only in the trivial form 0 &lt;= 0
    ''' &lt;= 0.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(5418)> _
    Public Overridable Property min() As Single Implements IWMPSliderCtrl.min
        Get
            Return Nothing
        End Get
        Set(<System.Runtime.InteropServices.In()> ByVal Value As Single)
        End Set
    End Property

    <System.Runtime.InteropServices.DispIdAttribute(5419)> _
    Public Overridable Property max() As Single Implements IWMPSliderCtrl.max
        Get
            Return Nothing
        End Get
        Set(<System.Runtime.InteropServices.In()> ByVal Value As Single)
        End Set
    End Property

    ''' <summary>
    ''' The setter's parameter is also named Value. Visual Basic is not case sensitive, so inside
    ''' this setter that name refers to the parameter rather than to the property.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(5420)> _
    Public Overridable Property value() As Single Implements IWMPSliderCtrl.value
        Get
            Return Nothing
        End Get
        Set(<System.Runtime.InteropServices.In()> ByVal Value As Single)
        End Set
    End Property

    <System.Runtime.InteropServices.DispIdAttribute(5421)> _
    Public Overridable Property toolTip() As String Implements IWMPSliderCtrl.toolTip
        Get
            Return Nothing
        End Get
        Set(<System.Runtime.InteropServices.In(), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal Value As String)
        End Set
    End Property

    ''' <summary>
    ''' cursor is a string marshaled as a BSTR, like toolTip above it.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(5422)> _
    Public Overridable Property cursor() As String Implements IWMPSliderCtrl.cursor
        Get
            Return Nothing
        End Get
        Set(<System.Runtime.InteropServices.In(), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal Value As String)
        End Set
    End Property

    ''' <summary>
    ''' borderSize is the only Integer property. Return Nothing gives 0 here.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(5423)> _
    Public Overridable Property borderSize() As Integer Implements IWMPSliderCtrl.borderSize
        Get
            Return Nothing
        End Get
        Set(<System.Runtime.InteropServices.In()> ByVal Value As Integer)
        End Set
    End Property

    <System.Runtime.InteropServices.DispIdAttribute(5424)> _
    Public Overridable Property foregroundHoverImage() As String Implements IWMPSliderCtrl.foregroundHoverImage
        Get
            Return Nothing
        End Get
        Set(<System.Runtime.InteropServices.In(), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal Value As String)
        End Set
    End Property

    ''' <summary>
    ''' foregroundProgress is a Single and reads 0.0 from this body. useForegroundProgress, below
    ''' it, reads False, so the pair reads 0 and False together.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(5425)> _
    Public Overridable Property foregroundProgress() As Single Implements IWMPSliderCtrl.foregroundProgress
        Get
            Return Nothing
        End Get
        Set(<System.Runtime.InteropServices.In()> ByVal Value As Single)
        End Set
    End Property

    <System.Runtime.InteropServices.DispIdAttribute(5426)> _
    Public Overridable Property useForegroundProgress() As Boolean Implements IWMPSliderCtrl.useForegroundProgress
        Get
            Return Nothing
        End Get
        Set(<System.Runtime.InteropServices.In()> ByVal Value As Boolean)
        End Set
    End Property

End Class
End Namespace

Namespace WMPLib
''' <summary>
''' Each enum member's value is written out explicitly, so adding or reordering members leaves the
''' existing numbers unchanged. For example, an Integer 2 received from the control always maps to
''' wmpssStopped.
''' </summary>
Public Enum WMPSyncState As Integer
    wmpssUnknown = 0
    wmpssSynchronizing = 1
    wmpssStopped = 2
    ''' <summary>
    ''' wmpssLast is 3, one above wmpssStopped and the highest value in this enum.
    ''' </summary>
    wmpssLast = 3
End Enum

''' <summary>
''' The download states run from 0 to 4. Casting an Integer outside that range, such as 7, to this
''' enum still succeeds in .NET and simply matches no named member, so code that switches on the
''' value needs a default branch.
''' </summary>
Public Enum WMPSubscriptionDownloadState As Integer
    wmpsdlsDownloading = 0
    wmpsdlsPaused = 1
    wmpsdlsProcessing = 2
    wmpsdlsCompleted = 3
    wmpsdlsCancelled = 4
End Enum

''' <summary>
''' Zero is wmpsccetUnknown, so a variable of this type that was never assigned reads as Unknown
''' rather than as any real change.
''' </summary>
Public Enum WMPStringCollectionChangeEventType As Integer
    wmpsccetUnknown = 0
    wmpsccetInsert = 1
    wmpsccetChange = 2
    wmpsccetDelete = 3
    wmpsccetClear = 4
    ''' <summary>
    ''' The two highest values, 5 and 6, are wmpsccetBeginUpdates and wmpsccetEndUpdates.
    ''' Enum.IsDefined returns False for any number above 6.
    ''' </summary>
    wmpsccetBeginUpdates = 5
    wmpsccetEndUpdates = 6
End Enum
End Namespace
