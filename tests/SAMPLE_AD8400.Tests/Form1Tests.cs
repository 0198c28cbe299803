/*
 * Drives Form1 under xUnit, reading the same USBM3069 library the form uses. Show displays the
 * form while a 50 ms timer closes every other open form and counts them, so an opened message box
 * shows up as one closure. The private g_hDev field is read by reflection to check that the handle
 * initializes while the form is open and is rejected after Close. An environment variable selects
 * the no-device path. Dispose closes the form after each test.
 */
using System;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using Xunit;

namespace SAMPLE_AD8400.Tests
{
    /// <summary>
    /// The jobs of 002_SAMPLEAD8400's Form1 on the stand-in's AD8400. The form is shown as the
    /// program shows it; every message box it opens meanwhile is closed, so no test waits on one.
    /// </summary>
    public class Form1Tests : IDisposable
    {
        [DllImport("USBM3069.DLL")]
        static extern int STUB_AD8400Wiper();

        readonly Form1 form = new Form1();

        public void Dispose() => form.Close();

        int Show()
        {
            int closed = 0;
            using var closer = new Timer { Interval = 50 };
            closer.Tick += (sender, e) =>
            {
                // ToArray snapshots OpenForms, because closing a form changes that collection
                // while it is being enumerated.
                foreach (var other in Application.OpenForms.Cast<Form>().Where(f => f != form).ToArray())
                {
                    other.Close();
                    closed++;
                }
            };
            closer.Start();
            form.Show();
            Application.DoEvents();
            return closed;
        }

        int Device => (int)typeof(Form1).GetField("g_hDev", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(form);

        [Fact]
        public void StartOpensTheBoardAndClosingClosesIt()
        {
            Assert.Equal(0, Show());
            int hDev = Device;
            Assert.Equal(0, USBM3069.USBM_Initialize(hDev));
            form.Close();
            Assert.Equal((int)USBM3069.M3069_STATUS.TW_INVALID_HANDLE, USBM3069.USBM_Initialize(hDev));
        }

        [Fact]
        public void WithoutDeviceItSaysSo()
        {
            // The variable must be set before Show; finally clears it so later tests still see a
            // device.
            Environment.SetEnvironmentVariable("USBM3069_NO_DEVICE", "1");
            try
            {
                Assert.Equal(1, Show());
            }
            finally
            {
                Environment.SetEnvironmentVariable("USBM3069_NO_DEVICE", null);
            }
        }

        [Fact]
        public void TimerSendsTheSliderToTheWiper()
        {
            Show();
            form.Wiper.Value = 203;
            var until = DateTime.Now.AddSeconds(5);
            // Polls because the form sends the slider value on its own timer; DoEvents lets those
            // ticks run, and the loop gives up after 5 seconds.
            while (STUB_AD8400Wiper() != 203 && DateTime.Now < until)
            {
                Application.DoEvents();
            }
            Assert.Equal(203, STUB_AD8400Wiper());
        }
    }
}
