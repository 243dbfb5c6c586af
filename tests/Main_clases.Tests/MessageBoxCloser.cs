/*
 * Test helper that polls every 100 ms on a Windows Forms timer, whose ticks run while a modal box
 * pumps the thread's messages. Each open form whose type name contains MessageBox has its caption
 * recorded and is closed.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;

namespace Main_clases.Tests
{
    /// <summary>Closes each message box that opens on the test's thread and keeps its text.</summary>
    public sealed class MessageBoxCloser : IDisposable
    {
        public readonly List<string> Texts = new List<string>();
        private readonly Timer timer = new Timer { Interval = 100 };

        public MessageBoxCloser()
        {
            timer.Tick += (s, e) =>
            {
                // ToList copies the matches first, since closing a box removes it from OpenForms.
                foreach (var box in Application.OpenForms.Cast<Form>().Where(f => f.GetType().Name.Contains("MessageBox")).ToList())
                {
                    Texts.Add(box.Text);
                    box.Close();
                }
            };
            timer.Start();
        }

        public void Dispose()
        {
            timer.Dispose();
        }
    }
}
