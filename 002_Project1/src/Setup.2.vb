' Shows or hides the Setup form's serial-port and LAN controls as groups, and locks serial
' settings in two ways: forcing parity to none, or disabling every baud, data bit, stop bit and
' parity choice.
Partial Class Setup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets form methods attach to this grid's events through Handles clauses.
    ''' </summary>
    Public WithEvents FavSettings As System.Windows.Forms.DataGridView

    ''' <summary>
    ''' True shows and False hides the frames, their radio buttons and the handshake box; enabled
    ''' and checked states stay unchanged.
    ''' </summary>
    Private Sub SerialOptionShowSet(ByVal ShowSet As Boolean)
        Baudrate_Frame.Visible = ShowSet
        Baudrate1200_Option.Visible = ShowSet
        Baudrate2400_Option.Visible = ShowSet
        Baudrate4800_Option.Visible = ShowSet
        Baudrate9600_Option.Visible = ShowSet
        Baudrate19200_Option.Visible = ShowSet
        Baudrate38400_Option.Visible = ShowSet
        Databit_Frame.Visible = ShowSet
        Databit7_Option.Visible = ShowSet
        Databit8_Option.Visible = ShowSet
        Stopbit_Frame.Visible = ShowSet
        Stopbit1_Option.Visible = ShowSet
        Stopbit15_Option.Visible = ShowSet
        Stopbit2_Option.Visible = ShowSet
        Parity_Frame.Visible = ShowSet
        ParityNon_Option.Visible = ShowSet
        ParityOdd_Option.Visible = ShowSet
        ParityEven_Option.Visible = ShowSet
        Handshake_Check.Visible = ShowSet
    End Sub

    Private Sub LANOptionShowSet(ByVal ShowSet As Boolean)
        IPAddress_CheckBox.Visible = ShowSet
        IPAddress_TextBox.Visible = ShowSet
    End Sub

    ''' <summary>
    ''' Odd and even become unselectable and no parity is checked, while the no-parity button stays
    ''' enabled.
    ''' </summary>
    Private Sub ParityFalse()
        ParityOdd_Option.Enabled = False
        ParityEven_Option.Enabled = False
        ParityNon_Option.Checked = True
    End Sub

    ''' <summary>
    ''' Also disables the no-parity button but leaves current selections checked, so values show yet
    ''' can't change; frames and handshake box stay untouched.
    ''' </summary>
    Private Sub ParamFalse()
        Baudrate1200_Option.Enabled = False
        Baudrate2400_Option.Enabled = False
        Baudrate4800_Option.Enabled = False
        Baudrate9600_Option.Enabled = False
        Baudrate19200_Option.Enabled = False
        Baudrate38400_Option.Enabled = False
        Databit7_Option.Enabled = False
        Databit8_Option.Enabled = False
        Stopbit1_Option.Enabled = False
        Stopbit15_Option.Enabled = False
        Stopbit2_Option.Enabled = False
        ParityNon_Option.Enabled = False
        ParityOdd_Option.Enabled = False
        ParityEven_Option.Enabled = False
    End Sub

End Class
