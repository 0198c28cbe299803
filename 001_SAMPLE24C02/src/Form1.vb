' Drives an I2C EEPROM through a USB-connected device from a form. On load it opens the device,
' downloads serial firmware and selects the I2C port, keeping the handle in g_hDev. Closing the
' form detaches the firmware and closes the handle. Each handler exits when g_hDev is zero, which
' means no device is open. Reading dumps 256 bytes from address 0 as hex, and writing stores one
' byte and then re-reads to refresh the dump.
Option Explicit On

Friend Class Form1
	 Inherits System.Windows.Forms.Form

	'RB80ではADDR_BITSを16に設定してください。
    Const ADDR_BITS As Integer = 8
    'Const Integer 定数
    Const IC_ADDR As Integer = &H0 'EEPROM Slave Address

    Dim g_hDev As Integer

    Private Sub Form1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        '　デバイスの接続
        g_hDev = USBM_Open(Nothing)
        If g_hDev = 0 Then
            MsgBox("デバイスに接続できませんでした。", 0)
            Exit Sub
        Else
            Call USBM_Initialize(g_hDev)

            'Serialの通信用ファームウェアをダウンロード
            If ATF_SerialAttach(g_hDev) Then
                MsgBox("ATFファイルのダウンロードに失敗しました。", 0)
                Call USBM_Close(g_hDev)
                g_hDev = 0
                Exit Sub
            End If

            'ポート指定
            ATF_I2CSetPort(g_hDev, USBM_P4, 0, 1, 0)

        End If
    End Sub

    '　デバイスのクローズ
    Private Sub Form1_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If g_hDev <> 0 Then
            Call ATF_SerialDetach(g_hDev)
            Call USBM_Close(g_hDev)
        End If
    End Sub


    Private Sub ReadAll()
        Dim data As String
        Dim value(255) As Byte ' Byte 配列
        Dim i, BufByte As Integer

        data = ""
        If g_hDev = 0 Then
            Exit Sub
        End If

        BufByte = 256
        ' BufByte goes in as the requested count and is checked afterwards; a value below 256 is
        ' treated as a failed read.
        Call ATF_EE24Read(g_hDev, ATF_I2C_EEPROM, 0, value, BufByte, ADDR_BITS)
        If BufByte < 256 Then
            MsgBox("読み出しに失敗しました", 0)
            Exit Sub
        End If

        For i = 0 To 255
            ' Left-pads to two hex digits, so 10 becomes 0A.
            data = data & Strings.Right("00" & Hex(value(i)), 2) & " "
            ' True at i = 15, 31 and so on, giving 16 bytes per line.
            If ((i And 15) = 15) Then
                data = data & vbNewLine
            End If
        Next
        Text1.Text = data
    End Sub

    Private Sub Read_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Read.Click
        Call ReadAll()
    End Sub

    Private Sub WriteBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WriteBtn.Click
        Dim BufByte As Long
        Dim mAddress As Short
        Dim mData As Byte

        '　デバイスが接続できていなければ抜ける。
        If g_hDev = 0 Then
            Exit Sub
        End If

        BufByte = 1
        ' The text is parsed as hex, so 1F gives 31.
        mData = CByte(Val("&H" & WriteData.Text))
        ' The address text is hex too; with ADDR_BITS 8, the text 100 gives 256, which the check
        ' below rejects.
        mAddress = CShort(Val("&H" & Address.Text))
        ' ADDR_BITS address bits reach 0 to 2 ^ ADDR_BITS - 1 only; a larger address would wrap.
        If (mAddress And &HFFFF) >= 2 ^ ADDR_BITS Then
            MsgBox("アドレスが範囲外です", 0)
            Exit Sub
        End If
        Call ATF_EE24Write(g_hDev, ATF_I2C_EEPROM, mAddress, mData, BufByte, ADDR_BITS)
        ' BufByte is checked after the write, and zero is treated as failure.
        If BufByte = 0 Then
            MsgBox("書き込みに失敗しました", 0)
            Exit Sub
        End If

        ' Re-reading refreshes the dump so the written byte shows.
        Call ReadAll()
    End Sub
End Class
