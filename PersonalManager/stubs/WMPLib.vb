' Stand-in for the Windows Media Player ActiveX control, a device that is not on this machine: it
' plays nothing and shows the name of what it was given to play. A click on it stops, as the
' player's own stop button would.
Namespace Global.WMPLib

    Friend Enum WMPPlayState
        wmppsStopped = 1
        wmppsPlaying = 3
    End Enum

End Namespace

Namespace Global.AxWMPLib

    Friend Class AxWindowsMediaPlayer
        Inherits System.Windows.Forms.Label
        Implements System.ComponentModel.ISupportInitialize

        Private strURL As String = ""
        Private statePlay As WMPLib.WMPPlayState = WMPLib.WMPPlayState.wmppsStopped

        Public Sub New()
            TextAlign = ContentAlignment.MiddleCenter
        End Sub

        Public Property OcxState As AxHost.State

        Public Property URL As String
            Get
                Return strURL
            End Get
            Set(ByVal value As String)
                strURL = value
                Text = value
                statePlay = WMPLib.WMPPlayState.wmppsPlaying
            End Set
        End Property

        Public ReadOnly Property playState As WMPLib.WMPPlayState
            Get
                Return statePlay
            End Get
        End Property

        ' The player's controls: here the player itself, which has stop().
        Public ReadOnly Property Ctlcontrols As AxWindowsMediaPlayer
            Get
                Return Me
            End Get
        End Property

        Public Sub [stop]()
            statePlay = WMPLib.WMPPlayState.wmppsStopped
        End Sub

        Public Sub close()
            [stop]()
            Text = ""
        End Sub

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            [stop]()
            MyBase.OnClick(e)
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
