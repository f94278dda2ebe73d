' Exposes an equalizer-settings COM object to .NET. The class carries a COM class GUID and is
' marked ComImport, so constructing it asks the runtime to activate that COM object, and callers
' reach its members through the two implemented interfaces. ClassInterfaceType.None means no extra
' class interface is generated, so only those interfaces are exposed. Each member carries a DispId
' so that late-bound IDispatch callers and the interfaces resolve to the same member number. The
' class declares no fields, so band gains, presets and crossfade settings live in the COM object.
' Two enumerations at the end give named integers for library type and folder scan state.
Imports System.Runtime.InteropServices

Namespace WMPLib
    '''<summary>
    '''This class is responsible for the handling the WMPEqualizerSettingsCtrl object.
    '''</summary>
    <System.Runtime.InteropServices.ComImport()> _
    <System.Runtime.InteropServices.Guid("93EB32F5-87B1-45AD-ACC6-0F2483DB83BB")> _
    <System.Runtime.InteropServices.ClassInterfaceAttribute(Runtime.InteropServices.ClassInterfaceType.None)> _
    Public Class WMPEqualizerSettingsCtrlClass
        Implements WMPEqualizerSettingsCtrl, IWMPEqualizerSettingsCtrl

        ''' <summary>
        ''' The property and both of its accessors carry 5800, so a late-bound get or put of bypass
        ''' resolves to one dispatch member whichever accessor is used.
        ''' </summary>
        <DispId(5800)> _
        Public Overridable Property bypass() As Boolean Implements IWMPEqualizerSettingsCtrl.bypass
            <DispId(5800)> _
            Get
            End Get
            <DispId(5800)> _
            Set(<[In]()> ByVal Value As Boolean)
            End Set
        End Property

        ''' <summary>
        ''' The ten gain properties take consecutive IDs, one per band: gainLevel1 is 5804 and
        ''' gainLevel10 is 5813. Each value is a Single passed In and ByVal, so a set sends a copy
        ''' and nothing returns through the argument.
        ''' </summary>
        <DispId(5804)> _
        Public Overridable Property gainLevel1() As Single Implements IWMPEqualizerSettingsCtrl.gainLevel1
            <DispId(5804)> _
            Get
            End Get
            <DispId(5804)> _
            Set(<[In]()> ByVal Value As Single)
            End Set
        End Property

        <DispId(5805)> _
        Public Overridable Property gainLevel2() As Single Implements IWMPEqualizerSettingsCtrl.gainLevel2
            <DispId(5805)> _
            Get
            End Get
            <DispId(5805)> _
            Set(<[In]()> ByVal Value As Single)
            End Set
        End Property

        <DispId(5806)> _
        Public Overridable Property gainLevel3() As Single Implements IWMPEqualizerSettingsCtrl.gainLevel3
            <DispId(5806)> _
            Get
            End Get
            <DispId(5806)> _
            Set(<[In]()> ByVal Value As Single)
            End Set
        End Property

        ''' <summary>
        ''' This is the middle of the consecutive band run, where 5804 plus 3 gives 5807 for band 4.
        ''' Keep this arithmetic intact when touching any gainLevel ID.
        ''' </summary>
        <DispId(5807)> _
        Public Overridable Property gainLevel4() As Single Implements IWMPEqualizerSettingsCtrl.gainLevel4
            <DispId(5807)> _
            Get
            End Get
            <DispId(5807)> _
            Set(<[In]()> ByVal Value As Single)
            End Set
        End Property

        <DispId(5808)> _
        Public Overridable Property gainLevel5() As Single Implements IWMPEqualizerSettingsCtrl.gainLevel5
            <DispId(5808)> _
            Get
            End Get
            <DispId(5808)> _
            Set(<[In]()> ByVal Value As Single)
            End Set
        End Property

        <DispId(5809)> _
        Public Overridable Property gainLevel6() As Single Implements IWMPEqualizerSettingsCtrl.gainLevel6
            <DispId(5809)> _
            Get
            End Get
            <DispId(5809)> _
            Set(<[In]()> ByVal Value As Single)
            End Set
        End Property

        <DispId(5810)> _
        Public Overridable Property gainLevel7() As Single Implements IWMPEqualizerSettingsCtrl.gainLevel7
            <DispId(5810)> _
            Get
            End Get
            <DispId(5810)> _
            Set(<[In]()> ByVal Value As Single)
            End Set
        End Property

        <DispId(5811)> _
        Public Overridable Property gainLevel8() As Single Implements IWMPEqualizerSettingsCtrl.gainLevel8
            <DispId(5811)> _
            Get
            End Get
            <DispId(5811)> _
            Set(<[In]()> ByVal Value As Single)
            End Set
        End Property

        <DispId(5812)> _
        Public Overridable Property gainLevel9() As Single Implements IWMPEqualizerSettingsCtrl.gainLevel9
            <DispId(5812)> _
            Get
            End Get
            <DispId(5812)> _
            Set(<[In]()> ByVal Value As Single)
            End Set
        End Property

        ''' <summary>
        ''' The last band ends the run at 5813. The next ID used, 5814, belongs to reset, and 5815
        ''' is not used in this class.
        ''' </summary>
        <DispId(5813)> _
        Public Overridable Property gainLevel10() As Single Implements IWMPEqualizerSettingsCtrl.gainLevel10
            <DispId(5813)> _
            Get
            End Get
            <DispId(5813)> _
            Set(<[In]()> ByVal Value As Single)
            End Set
        End Property

        ''' <summary>
        ''' Takes no arguments and returns nothing, so its effect can only be seen by reading the
        ''' gain or preset properties afterward.
        ''' </summary>
        <DispId(5814)> _
        Public Overridable Sub reset() Implements IWMPEqualizerSettingsCtrl.reset
        End Sub

        ''' <summary>
        ''' Only a Get accessor is declared, so .NET callers cannot assign bands. The class itself
        ''' fixes no relation between this count and the ten gainLevel properties.
        ''' </summary>
        <DispId(5801)> _
        Public Overridable ReadOnly Property bands() As Integer Implements IWMPEqualizerSettingsCtrl.bands
            <DispId(5801)> _
            Get
            End Get
        End Property

        ''' <summary>
        ''' Returns no index, so the resulting selection must be read back from currentPreset or
        ''' currentPresetTitle.
        ''' </summary>
        <DispId(5816)> _
        Public Overridable Sub nextPreset() Implements IWMPEqualizerSettingsCtrl.nextPreset
        End Sub

        <DispId(5817)> _
        Public Overridable Sub previousPreset() Implements IWMPEqualizerSettingsCtrl.previousPreset
        End Sub

        ''' <summary>
        ''' An Integer index that is both readable and writable. Its valid range is not fixed in
        ''' this class; presetCount is the read-only companion a caller can check first.
        ''' </summary>
        <DispId(5818)> _
        Public Overridable Property currentPreset() As Integer Implements IWMPEqualizerSettingsCtrl.currentPreset
            <DispId(5818)> _
            Get
            End Get
            <DispId(5818)> _
            Set(<[In]()> ByVal Value As Integer)
            End Set
        End Property

        <DispId(5819)> _
        Public Overridable ReadOnly Property currentPresetTitle() As String Implements IWMPEqualizerSettingsCtrl.currentPresetTitle
            <DispId(5819)> _
            Get
            End Get
        End Property

        ''' <summary>
        ''' Read-only count of presets. Pair it with presetTitle to list titles by index.
        ''' </summary>
        <DispId(5820)> _
        Public Overridable ReadOnly Property presetCount() As Integer Implements IWMPEqualizerSettingsCtrl.presetCount
            <DispId(5820)> _
            Get
            End Get
        End Property

        <DispId(5821)> _
        Public Overridable Property enhancedAudio() As Boolean Implements IWMPEqualizerSettingsCtrl.enhancedAudio
            <DispId(5821)> _
            Get
            End Get
            <DispId(5821)> _
            Set(<[In]()> ByVal Value As Boolean)
            End Set
        End Property

        ''' <summary>
        ''' An Integer rather than an enumeration, so any value compiles and checking is left to the
        ''' COM object.
        ''' </summary>
        <DispId(5822)> _
        Public Overridable Property speakerSize() As Integer Implements IWMPEqualizerSettingsCtrl.speakerSize
            <DispId(5822)> _
            Get
            End Get
            <DispId(5822)> _
            Set(<[In]()> ByVal Value As Integer)
            End Set
        End Property

        <DispId(5823)> _
        Public Overridable ReadOnly Property currentSpeakerName() As String Implements IWMPEqualizerSettingsCtrl.currentSpeakerName
            <DispId(5823)> _
            Get
            End Get
        End Property

        <DispId(5824)> _
        Public Overridable Property truBassLevel() As Integer Implements IWMPEqualizerSettingsCtrl.truBassLevel
            <DispId(5824)> _
            Get
            End Get
            <DispId(5824)> _
            Set(<[In]()> ByVal Value As Integer)
            End Set
        End Property

        <DispId(5825)> _
        Public Overridable Property wowLevel() As Integer Implements IWMPEqualizerSettingsCtrl.wowLevel
            <DispId(5825)> _
            Get
            End Get
            <DispId(5825)> _
            Set(<[In]()> ByVal Value As Integer)
            End Set
        End Property

        ''' <summary>
        ''' splineTension (5827) is declared before enableSplineTension (5826). Dispatch uses the
        ''' IDs and the Implements clause maps by name, so declaration order does not change which
        ''' member a call reaches.
        ''' </summary>
        <DispId(5827)> _
        Public Overridable Property splineTension() As Single Implements IWMPEqualizerSettingsCtrl.splineTension
            <DispId(5827)> _
            Get
            End Get
            <DispId(5827)> _
            Set(<[In]()> ByVal Value As Single)
            End Set
        End Property

        <DispId(5826)> _
        Public Overridable Property enableSplineTension() As Boolean Implements IWMPEqualizerSettingsCtrl.enableSplineTension
            <DispId(5826)> _
            Get
            End Get
            <DispId(5826)> _
            Set(<[In]()> ByVal Value As Boolean)
            End Set
        End Property

        ''' <summary>
        ''' A parameterized read-only property read as presetTitle(i). The DispId sits only on its
        ''' getter, unlike the other members, where the property itself carries one too.
        ''' </summary>
        Public Overridable ReadOnly Property presetTitle(<[In]()> ByVal iIndex As Integer) As String Implements IWMPEqualizerSettingsCtrl.presetTitle
            <DispId(5828)> _
            Get
            End Get
        End Property

        ''' <summary>
        ''' normalization is a Boolean switch, while normalizationAverage and normalizationPeak
        ''' below expose only Getters returning Single.
        ''' </summary>
        <DispId(5829)> _
        Public Overridable Property normalization() As Boolean Implements IWMPEqualizerSettingsCtrl.normalization
            <DispId(5829)> _
            Get
            End Get
            <DispId(5829)> _
            Set(<[In]()> ByVal Value As Boolean)
            End Set
        End Property

        <DispId(5830)> _
        Public Overridable ReadOnly Property normalizationAverage() As Single Implements IWMPEqualizerSettingsCtrl.normalizationAverage
            <DispId(5830)> _
            Get
            End Get
        End Property

        <DispId(5831)> _
        Public Overridable ReadOnly Property normalizationPeak() As Single Implements IWMPEqualizerSettingsCtrl.normalizationPeak
            <DispId(5831)> _
            Get
            End Get
        End Property

        ''' <summary>
        ''' crossFade toggles the feature, and crossFadeWindow (5833) holds its Integer setting.
        ''' </summary>
        <DispId(5832)> _
        Public Overridable Property crossFade() As Boolean Implements IWMPEqualizerSettingsCtrl.crossFade
            <DispId(5832)> _
            Get
            End Get
            <DispId(5832)> _
            Set(<[In]()> ByVal Value As Boolean)
            End Set
        End Property

        <DispId(5833)> _
        Public Overridable Property crossFadeWindow() As Integer Implements IWMPEqualizerSettingsCtrl.crossFadeWindow
            <DispId(5833)> _
            Get
            End Get
            <DispId(5833)> _
            Set(<[In]()> ByVal Value As Integer)
            End Set
        End Property
    End Class

    #Region "Enumerations"
    ''' <summary>
    ''' Every member has an explicit value, so each keeps the integer it is given here. Adding or
    ''' reordering members does not shift existing values.
    ''' </summary>
    Public Enum WMPLibraryType
        ''' <summary>
        ''' Zero is the default of an uninitialized variable of this enum type, so an unset field
        ''' reads as wmpltUnknown.
        ''' </summary>
        wmpltUnknown = 0
        wmpltAll = 1
        wmpltLocal = 2
        wmpltRemote = 3
        wmpltDisc = 4
        wmpltPortableDevice = 5
    End Enum

    ''' <summary>
    ''' Values run 0 through 3 with explicit assignment, so inserting a member will not renumber the
    ''' ones after it.
    ''' </summary>
    Public Enum WMPFolderScanState
        ''' <summary>
        ''' As with the library type, an unassigned variable holds 0 and so reads as wmpfssUnknown.
        ''' </summary>
        wmpfssUnknown = 0
        wmpfssScanning = 1
        wmpfssUpdating = 2
        wmpfssStopped = 3
    End Enum
    #End Region
End Namespace
