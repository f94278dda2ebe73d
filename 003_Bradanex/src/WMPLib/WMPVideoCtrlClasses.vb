Option Strict Off
Option Explicit On

Imports System
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices

Namespace WMPLib

''' <summary>
''' ClassInterfaceType.None means no class interface is generated, so callers reach members through
''' the implemented interfaces. The event source string lists interface names ended by a null
''' character, which lets the runtime hook the COM event interface to the managed events.
''' </summary>
<ComImportAttribute()> _
<GuidAttribute("61CECF11-FC3A-11D2-A1CD-005004602752")> _
<ClassInterfaceAttribute(ClassInterfaceType.None)> _
<ComSourceInterfacesAttribute("WMPLib.IWMPVideoCtrlEvents" & vbNullChar)> _
Public Class WMPVideoCtrlClass
    Implements IWMPVideoCtrl
    Implements WMPVideoCtrl
    Implements IWMPVideoCtrlEvents_Event

    ''' <summary>
    ''' Each accessor repeats the property's DispId so that the get and set calls dispatch to the
    ''' same COM member ID. Getting and setting pass straight through to the COM object, with no
    ''' value cached on the managed side.
    ''' </summary>
    <DispId(5700)> _
    Public Overridable Property windowless() As Boolean Implements IWMPVideoCtrl.windowless
        <MethodImpl(MethodImplOptions.InternalCall)> <DispId(5700)> _
        Get
        End Get
        <MethodImpl(MethodImplOptions.InternalCall)> <DispId(5700)> _
        Set(<[In]()> ByVal value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' The BStr attribute makes the string cross into COM as a BSTR, and [In] marks the value as
    ''' flowing only toward the COM object.
    ''' </summary>
    <DispId(5701)> _
    Public Overridable Property cursor() As String Implements IWMPVideoCtrl.cursor
        <MethodImpl(MethodImplOptions.InternalCall)> <DispId(5701)> _
        Get
        End Get
        <MethodImpl(MethodImplOptions.InternalCall)> <DispId(5701)> _
        Set(<[In]()> <MarshalAs(UnmanagedType.BStr)> ByVal value As String)
        End Set
    End Property

    <DispId(5702)> _
    Public Overridable Property backgroundColor() As String Implements IWMPVideoCtrl.backgroundColor
        <MethodImpl(MethodImplOptions.InternalCall)> <DispId(5702)> _
        Get
        End Get
        <MethodImpl(MethodImplOptions.InternalCall)> <DispId(5702)> _
        Set(<[In]()> <MarshalAs(UnmanagedType.BStr)> ByVal value As String)
        End Set
    End Property

    <DispId(5704)> _
    Public Overridable Property maintainAspectRatio() As Boolean Implements IWMPVideoCtrl.maintainAspectRatio
        <MethodImpl(MethodImplOptions.InternalCall)> <DispId(5704)> _
        Get
        End Get
        <MethodImpl(MethodImplOptions.InternalCall)> <DispId(5704)> _
        Set(<[In]()> ByVal value As Boolean)
        End Set
    End Property

    <DispId(5706)> _
    Public Overridable Property toolTip() As String Implements IWMPVideoCtrl.toolTip
        <MethodImpl(MethodImplOptions.InternalCall)> <DispId(5706)> _
        Get
        End Get
        <MethodImpl(MethodImplOptions.InternalCall)> <DispId(5706)> _
        Set(<[In]()> <MarshalAs(UnmanagedType.BStr)> ByVal value As String)
        End Set
    End Property

    <DispId(5707)> _
    Public Overridable Property fullScreen() As Boolean Implements IWMPVideoCtrl.fullScreen
        <MethodImpl(MethodImplOptions.InternalCall)> <DispId(5707)> _
        Get
        End Get
        <MethodImpl(MethodImplOptions.InternalCall)> <DispId(5707)> _
        Set(<[In]()> ByVal value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Declaration order need not follow DispId order; dispatch is by the ID on each member, not by
    ''' position in the class.
    ''' </summary>
    <DispId(5703)> _
    Public Overridable Property shrinkToFit() As Boolean Implements IWMPVideoCtrl.shrinkToFit
        <MethodImpl(MethodImplOptions.InternalCall)> <DispId(5703)> _
        Get
        End Get
        <MethodImpl(MethodImplOptions.InternalCall)> <DispId(5703)> _
        Set(<[In]()> ByVal value As Boolean)
        End Set
    End Property

    <DispId(5708)> _
    Public Overridable Property stretchToFit() As Boolean Implements IWMPVideoCtrl.stretchToFit
        <MethodImpl(MethodImplOptions.InternalCall)> <DispId(5708)> _
        Get
        End Get
        <MethodImpl(MethodImplOptions.InternalCall)> <DispId(5708)> _
        Set(<[In]()> ByVal value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' The integer value is handed to the COM object unchanged, with no range check on the managed
    ''' side.
    ''' </summary>
    <DispId(5709)> _
    Public Overridable Property zoom() As Integer Implements IWMPVideoCtrl.zoom
        <MethodImpl(MethodImplOptions.InternalCall)> <DispId(5709)> _
        Get
        End Get
        <MethodImpl(MethodImplOptions.InternalCall)> <DispId(5709)> _
        Set(<[In]()> ByVal value As Integer)
        End Set
    End Property
End Class

''' <summary>
''' This is a second ComImport class with its own class GUID, giving a separate COM object for the
''' picture adjustments below. Unlike the video control class, it names no event source, so it
''' exposes no events.
''' </summary>
<ComImportAttribute()> _
<GuidAttribute("AE7BFAFE-DCC8-4A73-92C8-CC300CA88859")> _
<ClassInterfaceAttribute(ClassInterfaceType.None)> _
Public Class WMPVideoSettingsCtrlClass
    Implements IWMPVideoSettingsCtrl
    Implements WMPVideoSettingsCtrl

    ''' <summary>
    ''' The four adjustment properties use DispIds 5900 to 5903 and pass integers through unchecked,
    ''' so any limits apply only inside the COM object.
    ''' </summary>
    <DispId(5900)> _
    Public Overridable Property brightness() As Integer Implements IWMPVideoSettingsCtrl.brightness
        <MethodImpl(MethodImplOptions.InternalCall)> <DispId(5900)> _
        Get
        End Get
        <MethodImpl(MethodImplOptions.InternalCall)> <DispId(5900)> _
        Set(<[In]()> ByVal value As Integer)
        End Set
    End Property

    <DispId(5901)> _
    Public Overridable Property contrast() As Integer Implements IWMPVideoSettingsCtrl.contrast
        <MethodImpl(MethodImplOptions.InternalCall)> <DispId(5901)> _
        Get
        End Get
        <MethodImpl(MethodImplOptions.InternalCall)> <DispId(5901)> _
        Set(<[In]()> ByVal value As Integer)
        End Set
    End Property

    <DispId(5902)> _
    Public Overridable Property hue() As Integer Implements IWMPVideoSettingsCtrl.hue
        <MethodImpl(MethodImplOptions.InternalCall)> <DispId(5902)> _
        Get
        End Get
        <MethodImpl(MethodImplOptions.InternalCall)> <DispId(5902)> _
        Set(<[In]()> ByVal value As Integer)
        End Set
    End Property

    <DispId(5903)> _
    Public Overridable Property saturation() As Integer Implements IWMPVideoSettingsCtrl.saturation
        <MethodImpl(MethodImplOptions.InternalCall)> <DispId(5903)> _
        Get
        End Get
        <MethodImpl(MethodImplOptions.InternalCall)> <DispId(5903)> _
        Set(<[In]()> ByVal value As Integer)
        End Set
    End Property

    ''' <summary>
    ''' This is the only method in the file; it takes no arguments and returns nothing, and its
    ''' effect on the four adjustment values happens inside the COM object.
    ''' </summary>
    <MethodImpl(MethodImplOptions.InternalCall)> <DispId(5904)> _
    Public Overridable Sub reset() Implements IWMPVideoSettingsCtrl.reset
    End Sub
End Class

''' <summary>
''' Declaring the underlying type as Integer keeps each member 32 bits wide, matching how the value
''' is passed across COM.
''' </summary>
Public Enum WMP_WRITENAMESEX_TYPE As Integer
    ''' <summary>
    ''' The explicit values 0 to 3 must stay as written, since the COM side reads the number, not
    ''' the name.
    ''' </summary>
    WMP_WRITENAMES_TYPE_CD_BY_TOC = 0
    WMP_WRITENAMES_TYPE_CD_BY_CONTENT_ID = 1
    WMP_WRITENAMES_TYPE_CD_BY_MDQCD = 2
    WMP_WRITENAMES_TYPE_DVD_BY_DVDID = 3
End Enum

End Namespace
