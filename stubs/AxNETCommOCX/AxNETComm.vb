''' <summary>
''' Stand-in for the NETComm serial-port ActiveX control, which cannot be had here (no COM, no
''' serial port). It has only the members that pRexConfig uses. COM&lt;n&gt; carries its bytes over
''' TCP to the host:port named by the environment variable NETCOMM_COM&lt;n&gt;, for example
''' NETCOMM_COM1=127.0.0.1:5301; with that variable unset, opening the port fails like a missing
''' port.
''' </summary>
Public Class AxNETComm
    Inherits Control
    Implements ISupportInitialize

    ''' <summary>Raised on the form's thread when data has arrived.</summary>
    Public Event OnComm As EventHandler

    Private WithEvents tmrPoll As New Timer With {.Interval = 10}
    Private tcpPort As TcpClient
    Private sInBuffer As String = ""
    ''' <summary>One byte a character, as on a serial line.</summary>
    Private Shared ReadOnly LATIN1 As System.Text.Encoding = System.Text.Encoding.GetEncoding(28591)

    ''' <summary>Kept as the designer sets it, and otherwise unused.</summary>
    Public Property OcxState As AxHost.State

    Public Property CommPort As Short = 1

    Public Property PortOpen As Boolean
        Get
            Return tcpPort IsNot Nothing
        End Get
        Set(ByVal value As Boolean)
            If value = PortOpen Then Return
            If value Then
                Dim sAddress As String = Environment.GetEnvironmentVariable("NETCOMM_COM" & CommPort)
                If String.IsNullOrEmpty(sAddress) Then Throw New System.IO.IOException("COM" & CommPort & " is not available.")
                Dim nColon As Integer = sAddress.LastIndexOf(":"c)
                tcpPort = New TcpClient(sAddress.Substring(0, nColon), CInt(sAddress.Substring(nColon + 1)))
                tcpPort.NoDelay = True
                tmrPoll.Start()
            Else
                tmrPoll.Stop()
                tcpPort.Close()
                tcpPort = Nothing
                sInBuffer = ""
            End If
        End Set
    End Property

    Public ReadOnly Property InBufferCount As Integer
        Get
            Return sInBuffer.Length
        End Get
    End Property

    ''' <summary>What has arrived since the last read; reading empties the buffer.</summary>
    Public ReadOnly Property InputData As Object
        Get
            InputData = sInBuffer
            sInBuffer = ""
        End Get
    End Property

    Public WriteOnly Property Output As Object
        Set(ByVal value As Object)
            Dim bData As Byte() = LATIN1.GetBytes(CStr(value))
            tcpPort.GetStream().Write(bData, 0, bData.Length)
        End Set
    End Property

    ' A Windows Forms timer ticks on the form's thread, also inside the form's DoEvents loops.
    Private Sub tmrPoll_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrPoll.Tick
        If tcpPort.Available = 0 Then Return
        Dim bData(tcpPort.Available - 1) As Byte
        Dim nRead As Integer = tcpPort.GetStream().Read(bData, 0, bData.Length)
        sInBuffer &= LATIN1.GetString(bData, 0, nRead)
        RaiseEvent OnComm(Me, EventArgs.Empty)
    End Sub

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub
End Class
