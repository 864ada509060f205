' Stand-in for the handheld's audio library (Symbol.Audio) and its device-picker form
' (Symbol.StandardForms.SelectDevice).
' Here there is no sound device: AvailableDevices is empty, so SelectDevice.Select returns Nothing
' and the forms' audio set-up (always inside a Try) ends without a controller, as it does on a
' device without audio. Nothing in the program plays a sound; only construction and Dispose are
' called.

Namespace Symbol.Audio

    Public Enum AudioType
        Standard = 1
        StandardAudio = 1
        Simulated = 2
        SimulatedAudio = 2
    End Enum

    ''' <summary>A sound output device.</summary>
    Public Class Device
        ''' <summary>The devices present: none.</summary>
        Public Shared ReadOnly Property AvailableDevices As Device() = New Device() {}

        Public Sub New(type As AudioType)
            AudioType = type
        End Sub

        Public ReadOnly Property AudioType As AudioType
    End Class

    ''' <summary>Base of the audio controllers.</summary>
    Public MustInherit Class Controller
        Implements IDisposable

        ''' <summary>The caption of the device picker.</summary>
        Public Shared ReadOnly Title As String = "Select audio device"

        Protected Sub New(device As Device)
            Me.Device = device
        End Sub

        Public ReadOnly Property Device As Device

        Public Overridable Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class StandardAudio
        Inherits Controller
        Public Sub New(device As Device)
            MyBase.New(device)
        End Sub
    End Class

    Public Class SimulatedAudio
        Inherits Controller
        Public Sub New(device As Device)
            MyBase.New(device)
        End Sub
    End Class

End Namespace

Namespace Symbol.StandardForms

    Public NotInheritable Class SelectDevice
        ''' <summary>
        ''' Picks a device without asking: the only choice when there is one, the first otherwise;
        ''' Nothing when there is none.
        ''' </summary>
        Public Shared Function [Select](title As String, devices As Global.Symbol.Audio.Device()) As Global.Symbol.Audio.Device
            If devices Is Nothing OrElse devices.Length = 0 Then Return Nothing
            Return devices(0)
        End Function
    End Class

End Namespace
