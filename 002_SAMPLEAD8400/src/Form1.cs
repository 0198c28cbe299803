/*
 * Drives the AD8400 from a slider: on load it opens the USB device, attaches the serial layer and
 * sets up SPI on port 4, then each timer tick sends the slider position over SPI. g_hDev is the
 * shared state, where zero means no usable device, and both the tick and the close handler check
 * it.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

namespace SAMPLE_AD8400
{
    [DesignerGenerated()]
    public partial class Form1 : Form
    {
        [DebuggerNonUserCode()]
        public Form1()
        {
            Load += Form1_Load;
            FormClosed += Form1_FormClosed;
            InitializeComponent();
        }
        private int g_hDev;                         // デバイス ハンドル

        // タイマーコールback関数。スライダーの値をAD8400に書き込みます。
        private void Timer1_Tick(object sender, EventArgs e)
        {
            byte[] WriteData = new byte[2];                        // 2Byte 分のメモリを確保

            // The timer is enabled in the designer, so ticks can arrive after a failed open or
            // attach; this guard skips them.
            if (g_hDev == 0)
            {
                return;
            }
            // The slider runs 0 to 255, so for 255 this gives 63 (0x3F), the top six bits.
            WriteData[0] = Convert.ToByte(Wiper.Value / 4);
            // The low two bits go to the top of the second byte: for 255, 3 × 64 = 192 (0xC0), so
            // the 16-bit word is the value shifted left by six.
            WriteData[1] = Convert.ToByte((Wiper.Value & 3) * 64);
            M3069Serial.ATF_SPIWriteRead(g_hDev, WriteData, 10, null, 0, 0);
        }
        private void Form1_FormClosed(object sender, FormClosedEventArgs e)
        {
            if (g_hDev != 0)
            {
                // Detach comes before close, the reverse of the attach order in Form1_Load.
                M3069Serial.ATF_SerialDetach(g_hDev);
                USBM3069.USBM_Close(g_hDev);
            }
        }
        // フォームロード
        private void Form1_Load(object sender, EventArgs e)
        {
            string sSerialNo = null;

            g_hDev = USBM3069.USBM_Open(ref sSerialNo);

            if (g_hDev != 0)
            {
                USBM3069.USBM_Initialize(g_hDev);
                if (M3069Serial.ATF_SerialAttach(g_hDev) != 0)
                {
                    Interaction.MsgBox("ATFファイルのダウンロードに失敗しました。", MsgBoxStyle.OkOnly, null);
                    USBM3069.USBM_Close(g_hDev);
                    // Resetting the handle to zero makes the tick guard and Form1_FormClosed skip
                    // the closed device.
                    g_hDev = 0;
                    return;
                }
                USBM3069.USBM_PortWrite8(g_hDev, USBM3069.USBM_P4, 0x08);         // PB3(SS) アクティブ Hi
                USBM3069.USBM_PortSetDir(g_hDev, USBM3069.USBM_P4, 0x0B);         // PB3 を 出力に設定
                M3069Serial.ATF_SPISetPort(g_hDev, USBM3069.USBM_P4, 0, 0x01, 0x02, USBM3069.USBM_P4, 0x08); // SPI Port指定,SSはFWで制御,クロック反転
            }
            else
            {
                Interaction.MsgBox("デバイスに接続できませんでした。", MsgBoxStyle.OkOnly, null);
            }
        }
    }
}
