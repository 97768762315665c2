Option Strict Off
Option Explicit On

Partial Class Setup

    '入力チェック(同一点設定)の状態
    Dim SamePointCutChkOn As Boolean
    Dim LastSamePointFlag As Boolean

    ''' <summary>
    ''' Shows the options of the port type chosen in PortType_Combo (serial parameters for Serial,
    ''' the IP address for LAN) and lists that type's ports in PortName_Combo.
    ''' </summary>
    Private Sub SetCommunicationTab()
        Dim sPortType As String = "Serial"
        If PortType_Combo.Text = My.Resources.str0702 Then sPortType = "USB"
        If PortType_Combo.Text = My.Resources.str0703 Then sPortType = "LAN"
        SerialOptionShowSet(sPortType = "Serial")
        LANOptionShowSet(sPortType = "LAN")
        GetPortStatus(sPortType)
    End Sub

    ''' <summary>
    ''' Counterpart of ParamFalse: every baud, data bit, stop bit and parity option is enabled.
    ''' </summary>
    Private Sub ParamTrue()
        Baudrate1200_Option.Enabled = True
        Baudrate2400_Option.Enabled = True
        Baudrate4800_Option.Enabled = True
        Baudrate9600_Option.Enabled = True
        Baudrate19200_Option.Enabled = True
        Baudrate38400_Option.Enabled = True
        Databit7_Option.Enabled = True
        Databit8_Option.Enabled = True
        Stopbit1_Option.Enabled = True
        Stopbit15_Option.Enabled = True
        Stopbit2_Option.Enabled = True
        ParityNon_Option.Enabled = True
        ParityOdd_Option.Enabled = True
        ParityEven_Option.Enabled = True
    End Sub

End Class
