using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Text;
using System.Windows.Forms;

namespace SDKSampleCSharp.Tests
{
    /// <summary>
    /// Touches for the scanner stand-in, written as PGM files into the folder FINGER_SENSOR_DIR
    /// names, and helpers that reach the forms' controls, answer dialogs and read what the device
    /// was told.
    /// </summary>
    static class Touches
    {
        [DllImport("libc")] static extern int dup(int fd);
        [DllImport("libc")] static extern int dup2(int fd, int fd2);
        [DllImport("libc")] static extern int open(string path, int flags);
        [DllImport("libc")] static extern int close(int fd);

        /// <summary>A new, empty sensor folder, named by FINGER_SENSOR_DIR.</summary>
        public static string NewSensor()
        {
            string dir = Path.Combine(Path.GetTempPath(), "sensor-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(dir);
            Environment.SetEnvironmentVariable("FINGER_SENSOR_DIR", dir);
            return dir;
        }

        /// <summary>
        /// Adds one touch a pattern, in order: "whorl", "lines", "arch" (three fingers) or "mixed"
        /// (whorl above, lines below), each a few pixels off and with some noise.
        /// </summary>
        public static void Touch(string dir, params string[] patterns)
        {
            foreach (string pattern in patterns)
            {
                int number = Directory.GetFiles(dir, "*.pgm").Length;
                var random = new Random(number);
                int dx = random.Next(-4, 5), dy = random.Next(-4, 5);
                var pixels = new byte[288 * 352];
                for (int r = 0; r < 352; r++)
                {
                    for (int c = 0; c < 288; c++)
                    {
                        double x = c - dx, y = r - dy, value = 255;
                        if (Math.Pow((x - 144) / 120, 2) + Math.Pow((y - 176) / 150, 2) <= 1)
                        {
                            double phase = pattern == "whorl" || (pattern == "mixed" && r < 220) ? Math.Sqrt(Math.Pow(x - 144, 2) + Math.Pow(y - 170, 2)) / 9
                                : pattern == "arch" ? (y + 25 * Math.Sin(Math.PI * x / 288)) / 9
                                : (0.7 * x + 0.7 * y) / 9;
                            value = 128 + 100 * Math.Cos(2 * Math.PI * phase) + random.Next(-20, 21);
                        }
                        pixels[288 * r + c] = (byte)Math.Max(0, Math.Min(255, value));
                    }
                }
                byte[] header = Encoding.ASCII.GetBytes("P5\n288 352\n255\n");
                File.WriteAllBytes(Path.Combine(dir, number.ToString("D3") + ".pgm"), header.Concat(pixels).ToArray());
            }
        }

        /// <summary>The private field name of owner.</summary>
        public static T Field<T>(object owner, string name)
        {
            return (T)owner.GetType().GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(owner);
        }

        /// <summary>Clicks control as the mouse does.</summary>
        public static void Click(Control control)
        {
            typeof(Control).GetMethod("OnClick", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(control, new object[] { EventArgs.Empty });
        }

        /// <summary>Runs action, and has handle deal with each modal dialog that opens meanwhile.</summary>
        public static void WithDialogs(Action<Form> handle, Action action)
        {
            using (var timer = new Timer { Interval = 50 })
            {
                timer.Tick += delegate
                {
                    foreach (Form dialog in Application.OpenForms.Cast<Form>().ToList())
                    {
                        if (dialog.Modal && dialog.Visible) handle(dialog);
                    }
                };
                timer.Start();
                action();
            }
        }

        /// <summary>Runs action, answers every message box with answer, and returns their texts.</summary>
        public static List<string> Answering(DialogResult answer, Action action)
        {
            var texts = new List<string>();
            WithDialogs(box =>
            {
                texts.Add(Field<string>(box, "msgbox_text"));
                box.DialogResult = answer;
            }, action);
            return texts;
        }

        /// <summary>Runs action and returns what the native library wrote to standard error.</summary>
        public static string DeviceLog(Action action)
        {
            string log = Path.GetTempFileName();
            int saved = dup(2);
            int fd = open(log, 1);
            dup2(fd, 2);
            close(fd);
            try
            {
                action();
            }
            finally
            {
                dup2(saved, 2);
                close(saved);
            }
            return File.ReadAllText(log);
        }
    }
}
