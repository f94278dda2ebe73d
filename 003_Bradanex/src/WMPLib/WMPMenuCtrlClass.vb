' Declares .NET bindings for a Windows Media Player menu control exposed through COM, plus three
' integer enumerations for open states, playlist change kinds and play states. The class holds no
' managed logic: each member has an empty body marked as an internal call, so the runtime forwards
' calls to the underlying COM object. Callers build a menu by appending items and separators,
' adjust them by integer ID, then display it with show or showEx. deleteAllItems empties the menu
' so it can be rebuilt.
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Security.Permissions
Imports System.Runtime.InteropServices
Imports System.Runtime.CompilerServices

Namespace WMPLib

    #Region "Enumerations"
    ''' <summary>
    ''' Every member has an explicit value, so reordering members never changes its integer; values
    ''' run from 0 to 21 without gaps.
    ''' </summary>
    Public Enum WMPOpenState

        wmposUndefined = 0
        wmposPlaylistChanging = 1
        wmposPlaylistLocating = 2
        wmposPlaylistConnecting = 3
        wmposPlaylistLoading = 4
        wmposPlaylistOpening = 5
        wmposPlaylistOpenNoMedia = 6
        wmposPlaylistChanged = 7
        wmposMediaChanging = 8
        wmposMediaLocating = 9
        wmposMediaConnecting = 10
        wmposMediaLoading = 11
        wmposMediaOpening = 12
        wmposMediaOpen = 13
        wmposBeginCodecAcquisition = 14
        wmposEndCodecAcquisition = 15
        wmposBeginLicenseAcquisition = 16
        wmposEndLicenseAcquisition = 17
        wmposBeginIndividualization = 18
        wmposEndIndividualization = 19
        wmposMediaWaiting = 20
        wmposOpeningUnknownURL = 21

    End Enum

    ''' <summary>
    ''' Values are explicit and contiguous from 0 to 11, so each name keeps a fixed integer
    ''' regardless of declaration order.
    ''' </summary>
    Public Enum WMPPlaylistChangeEventType

        wmplcUnknown = 0
        wmplcClear = 1
        wmplcInfoChange = 2
        wmplcMove = 3
        wmplcDelete = 4
        wmplcInsert = 5
        wmplcAppend = 6
        wmplcPrivate = 7
        wmplcNameChange = 8
        wmplcMorph = 9
        wmplcSort = 10
        wmplcLast = 11

    End Enum

    ''' <summary>
    ''' Values are explicit and contiguous from 0 to 12, so each name keeps a fixed integer
    ''' regardless of declaration order.
    ''' </summary>
    Public Enum WMPPlayState

        wmppsUndefined = 0
        wmppsStopped = 1
        wmppsPaused = 2
        wmppsPlaying = 3
        wmppsScanForward = 4
        wmppsScanReverse = 5
        wmppsBuffering = 6
        wmppsWaiting = 7
        wmppsMediaEnded = 8
        wmppsTransitioning = 9
        wmppsReady = 10
        wmppsReconnecting = 11
        wmppsLast = 12

    End Enum

    #End Region

    #Region "COM Classes"

    ''' <summary>
    ''' ComImport with this Guid makes New create the COM object registered under that class ID, and
    ''' ClassInterfaceType.None means callers reach members only through the implemented interfaces.
    ''' </summary>
    <ComImport(), ClassInterface(ClassInterfaceType.None), Guid("BAB3768B-8883-4AEC-9F9B-E14C947913EF")>
    Public Class WMPMenuCtrlClass
        Implements IWMPMenuCtrl, WMPMenuCtrl

        ''' <summary>
        ''' Bodies stay empty because InternalCall hands execution to the runtime's COM forwarding;
        ''' the DispId lets late-bound callers reach the same member.
        ''' </summary>
        <MethodImpl(MethodImplOptions.InternalCall), DispId(6301)>
        Public Overridable Sub deleteAllItems() Implements IWMPMenuCtrl.deleteAllItems
        End Sub

        <MethodImpl(MethodImplOptions.InternalCall), DispId(6302)>
        Public Overridable Sub appendItem(<[In]()> nID As Integer, <[In](), MarshalAs(UnmanagedType.BStr)> bstrItem As String) Implements IWMPMenuCtrl.appendItem
        End Sub

        <MethodImpl(MethodImplOptions.InternalCall), DispId(6303)>
        Public Overridable Sub appendSeparator() Implements IWMPMenuCtrl.appendSeparator
        End Sub

        ''' <summary>
        ''' nID is the same integer that appendItem took when the item was added.
        ''' </summary>
        <MethodImpl(MethodImplOptions.InternalCall), DispId(6304)>
        Public Overridable Sub enableItem(<[In]()> nID As Integer, <[In]()> newVal As Boolean) Implements IWMPMenuCtrl.enableItem
        End Sub

        <MethodImpl(MethodImplOptions.InternalCall), DispId(6305)>
        Public Overridable Sub checkItem(<[In]()> nID As Integer, <[In]()> newVal As Boolean) Implements IWMPMenuCtrl.checkItem
        End Sub

        <MethodImpl(MethodImplOptions.InternalCall), DispId(6306)>
        Public Overridable Sub checkRadioItem(<[In]()> nID As Integer, <[In]()> newVal As Boolean) Implements IWMPMenuCtrl.checkRadioItem
        End Sub

        ''' <summary>
        ''' Getter and setter share one DispId, since COM dispatch tells property get from put by
        ''' call kind, not by ID.
        ''' </summary>
        <DispId(6307)>
        Public Overridable Property showFlags As Integer Implements IWMPMenuCtrl.showFlags
            <MethodImpl(MethodImplOptions.InternalCall), DispId(6307)>
            Get
            End Get
            <MethodImpl(MethodImplOptions.InternalCall), DispId(6307)>
            Set(<[In]()> value As Integer)
            End Set
        End Property

        <MethodImpl(MethodImplOptions.InternalCall), DispId(6308)>
        Public Overridable Function show() As Integer Implements IWMPMenuCtrl.show
        End Function

        <MethodImpl(MethodImplOptions.InternalCall), DispId(6309)>
        Public Overridable Sub showEx(<[In]()> nID As Integer) Implements IWMPMenuCtrl.showEx
        End Sub

    End Class

    #End Region

End Namespace
