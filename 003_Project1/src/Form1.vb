Friend Class Form1
    Inherits System.Windows.Forms.Form

    '
    'Define constant
    '
    Const ADDR_BITS     As Long = 6

    '
    'Define global variable
    '
    Dim g_hDev As Integer


    ''' <summary>
    ''' Write enable is issued once here, so the write and erase handlers depend on this setup
    ''' having completed.
    ''' </summary>
    Private Sub Form1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Open device
        g_hDev = USBM_Open(Nothing)
        ' A zero handle means no device, and every handler checks for zero before touching the
        ' board.
        If g_hDev <> 0 Then
            ' Initialize device
            USBM_Initialize(g_hDev)

            ' Call M3069 API of serial control
            If ATF_SerialAttach(g_hDev) Then
                MsgBox("ATFファイルのダウンロードに失敗しました。")
                USBM_Close(g_hDev)
                g_hDev = 0
                Exit Sub
            End If

            '
            'Set I/O port
            '
            USBM_PortSetDir(g_hDev, USBM_P4, 11)

            '
            'Set SPI direction
            '
            ATF_SPISetPort(g_hDev, USBM_P4, 0, 1, 2, USBM_P4, 8)

            '
            'Issue WEN command
            '
            ATF_EE93WriteEnable(g_hDev, -1, ADDR_BITS)
        Else
            MsgBox("デバイスに接続できませんでした。")
        End If

    End Sub

    Private Sub Form1_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Detach and close only run for a handle that was opened.
        If g_hDev <> 0 Then
            ' Call M3069 API of terminating serial control
            ATF_SerialDetach(g_hDev)

            ' Close device
            USBM_Close(g_hDev)
        End If
    End Sub

    Private Sub ReadAll()
        ' Each word is padded to four hex digits, e.g. 3F shows as "003F ".
        Dim DataStr As String
        Dim DataBuf(0) As Short
        Dim i As Short

        DataStr = ""
        If g_hDev = 0 Then Exit Sub

        ' With 6 address bits this reads addresses 0 to 63, one word per call.
        For i = 0 To 2 ^ ADDR_BITS - 1
            '
            'Issue Read command
            '
            If ATF_EE93Read(g_hDev, i, DataBuf, 1, ADDR_BITS) Then
                MsgBox("読み出しに失敗しました。")
                Exit Sub
            End If

            '
            'Convert Hex format
            '
            DataStr = DataStr & Strings.Right("0000" & Hex(DataBuf(0)), 4) & " "
            ' A line break after every eighth word gives 8 rows of 8.
            If (i And &H7) = &H7 Then DataStr = DataStr & vbCrLf
        Next

        '
        'Display data
        '
        Text1.Text = DataStr

    End Sub

    Private Sub Read_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Read.Click
        ReadAll()
    End Sub

    Private Sub WriteAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles WriteAll.Click
        Dim WriteVal As Short

        If g_hDev = 0 Then Exit Sub

        ' The text box's MaxLength of 4 limits input to four hex digits.
        WriteVal = Val("&H" & WriteData.Text)

        '
        'Issue WriteAll command
        '
        ATF_EE93WriteAll(g_hDev, WriteVal, ADDR_BITS)

        '
        'Update display
        '
        ReadAll()

    End Sub

    Private Sub EraseAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EraseAll.Click

        If g_hDev = 0 Then Exit Sub

        '
        'Issue EraseAll command
        '
        ATF_EE93EraseAll(g_hDev, ADDR_BITS)

        '
        'Update display
        '
        ReadAll()

    End Sub

    Private Sub WriteBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WriteBtn.Click
        Dim WriteVal As Short
        Dim Addr As Short

        If g_hDev = 0 Then Exit Sub

        WriteVal = Val("&H" & WriteData.Text)
        Addr = Val("&H" & Address.Text)
        ' 6 address bits reach 0 to 3F only; a larger address would wrap onto another word.
        If (Addr And &HFFFF) >= 2 ^ ADDR_BITS Then
            MsgBox("アドレスが範囲外です。")
            Exit Sub
        End If

        '
        'Issue Write command
        '
        ATF_EE93Write(g_hDev, Addr, WriteVal, 1, ADDR_BITS)

        '
        'Update display
        '
        ReadAll()

    End Sub
End Class
