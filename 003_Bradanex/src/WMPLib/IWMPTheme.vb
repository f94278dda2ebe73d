' Declares managed views of a media-player COM object model so .NET code can call it through
' runtime-callable wrappers. The file holds no logic of its own. Calls on these interfaces and the
' class cross into the COM object. Event callbacks arrive through the dispatch-only events
' interface and its two delegate types. The enums supply the integer codes that the object model
' passes back and forth. GUIDs, DispIds and member order must match the COM type library exactly,
' or binding fails at run time.
Option Strict Off
Option Explicit On 

Namespace WMPLib
''' <summary>
''' Without an InterfaceType attribute, a ComImport interface is treated as dual. Members are then
''' reached both by vtable slot, which follows declaration order here, and by DispId through
''' IDispatch. Reordering or inserting members shifts the slots even if the DispIds stay the same.
''' </summary>
<System.Runtime.InteropServices.ComImport(), System.Runtime.InteropServices.Guid("6FCAE13D-E492-4584-9C21-D2C052A2A33A"), System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FDual Or System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)> Public Interface IWMPTheme
    
    <System.Runtime.InteropServices.DispId(2500)> ReadOnly Property title() As String
    
    <System.Runtime.InteropServices.DispId(2501)> ReadOnly Property version() As Single
    
    <System.Runtime.InteropServices.DispId(2502)> ReadOnly Property authorVersion() As String
    
    <System.Runtime.InteropServices.DispId(2503)> ReadOnly Property author() As String
    
    <System.Runtime.InteropServices.DispId(2504)> ReadOnly Property copyright() As String
    
    ''' <summary>
    ''' This is a read/write property, so it takes two vtable slots, get then set, in this position.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(2505)> Property currentViewID() As String
    
    <System.Runtime.InteropServices.DispId(2506)> Sub showErrorDialog()
    
    ''' <summary>
    ''' String arguments are marshaled as BSTRs allocated for the call. The In attribute keeps
    ''' changes made on the COM side from being copied back.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(2507)> Sub logString(<System.Runtime.InteropServices.[In](), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal stringVal As String)
    
    <System.Runtime.InteropServices.DispId(2508)> Sub openView(<System.Runtime.InteropServices.[In](), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal viewID As String)
    
    ''' <summary>
    ''' DispId 2515 sits between 2508 and 2509 on purpose. Its vtable slot comes from where it is
    ''' declared, while late-bound callers find it only by the number.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(2515)> Sub openViewRelative(<System.Runtime.InteropServices.[In](), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal viewID As String, ByVal x As Integer, ByVal y As Integer)
    
    <System.Runtime.InteropServices.DispId(2509)> Sub closeView(<System.Runtime.InteropServices.[In](), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal viewID As String)
    
    <System.Runtime.InteropServices.DispId(2510)> Function openDialog(<System.Runtime.InteropServices.[In](), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal dialogType As String, <System.Runtime.InteropServices.[In](), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal parameters As String) As String
    
    <System.Runtime.InteropServices.DispId(2511)> Function loadString(<System.Runtime.InteropServices.[In](), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal bstrString As String) As String
    
    <System.Runtime.InteropServices.DispId(2512)> Function loadPreference(<System.Runtime.InteropServices.[In](), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal bstrName As String) As String
    
    <System.Runtime.InteropServices.DispId(2513)> Sub savePreference(<System.Runtime.InteropServices.[In](), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal bstrName As String, <System.Runtime.InteropServices.[In](), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal bstrValue As String)
    
    <System.Runtime.InteropServices.DispId(2514)> Sub playSound(<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal bstrFilename As String)
End Interface

''' <summary>
''' This is dispatch-only, so the COM source fires these events through IDispatch.Invoke using the
''' DispIds 5720 and 5721. No vtable layout applies.
''' </summary>
<System.Runtime.InteropServices.ComImport(), System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch), System.Runtime.InteropServices.Guid("A85C0477-714C-4A06-B9F6-7C8CA38B45DC"), System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)> Public Interface IWMPVideoCtrlEvents
    
    <System.Runtime.InteropServices.DispId(5720)> Sub onvideostart()
    
    <System.Runtime.InteropServices.DispId(5721)> Sub onvideoend()
End Interface

''' <summary>
''' ComVisible(False) keeps these handler delegates out of anything exported to COM. They are used
''' only on the managed side to subscribe to the two video events.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> Public Delegate Sub IWMPVideoCtrlEvents_onvideoendEventHandler()

<System.Runtime.InteropServices.ComVisible(False)> Public Delegate Sub IWMPVideoCtrlEvents_onvideostartEventHandler()

<System.Runtime.InteropServices.ComImport(), System.Runtime.InteropServices.Guid("07EC23DA-EF73-4BDE-A40F-F269E0B7AFD6"), System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FDual Or System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)> Public Interface IWMPVideoSettingsCtrl
    
    ''' <summary>
    ''' Each property is one get and one set slot, in the order brightness, contrast, hue,
    ''' saturation, before reset.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(5900)> Property brightness() As Integer
    
    <System.Runtime.InteropServices.DispId(5901)> Property contrast() As Integer
    
    <System.Runtime.InteropServices.DispId(5902)> Property hue() As Integer
    
    <System.Runtime.InteropServices.DispId(5903)> Property saturation() As Integer
    
    <System.Runtime.InteropServices.DispId(5904)> Sub reset()
End Interface

''' <summary>
''' ClassInterfaceType.None stops the runtime from generating a class interface. COM callers see
''' only the implemented interfaces.
''' </summary>
<System.Runtime.InteropServices.ComImport(), System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None), System.Runtime.InteropServices.Guid("6B28F900-8D64-4B80-9963-CC52DDD1FBB4")> Public Class WMPAutoMenuCtrlClass
    Implements IWMPAutoMenuCtrl
    Implements WMPAutoMenuCtrl
    
    ''' <summary>
    ''' InternalCall with an empty body means the runtime routes the call to the underlying COM
    ''' object. Code added inside the body would not run.
    ''' </summary>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispId(6501)> Public Overridable Sub show(<System.Runtime.InteropServices.[In](), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal newVal As String) Implements IWMPAutoMenuCtrl.show
    End Sub
End Class

''' <summary>
''' The numeric values must equal the COM library's constants, because they cross the boundary as
''' 32-bit integers.
''' </summary>
Public Enum WMPBurnFormat As Integer
    
    wmpbfAudioCD = 0
    
    wmpbfDataCD = 1
End Enum

''' <summary>
''' A state read from the COM side is cast straight to this enum. A number outside 0 to 9 still
''' converts, but it matches no named member.
''' </summary>
Public Enum WMPBurnState As Integer
    
    wmpbsUnknown = 0
    
    wmpbsBusy = 1
    
    wmpbsReady = 2
    
    wmpbsWaitingForDisc = 3
    
    wmpbsRefreshStatusPending = 4
    
    wmpbsPreparingToBurn = 5
    
    wmpbsBurning = 6
    
    wmpbsStopped = 7
    
    wmpbsErasing = 8
    
    wmpbsDownloading = 9
End Enum
End Namespace
