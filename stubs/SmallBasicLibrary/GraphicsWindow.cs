// Stands in for the Small Basic library's graphics window and controls, written from the calls of
// 001_part: a Windows Forms window on a UI thread of its own, opened at first use. Events run off
// that thread, and calls that change the window are carried to it.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Threading;
using System.Threading.Tasks;
using System.Windows.Forms;

namespace Microsoft.SmallBasic.Library
{
    public static class GraphicsWindow
    {
        private static readonly object opening = new object();
        private static Surface window;
        private static Thread uiThread;
        private static Task typing = Task.CompletedTask;
        private static Brush brush = Brushes.Black;

        public static event Action TextInput;

        public static Primitive LastText { get; private set; }

        /// <summary>
        /// Title, Width and Height can only be set here, while the library's properties can also be
        /// read.
        /// </summary>
        public static Primitive Title
        {
            set { Run(() => Window.Text = value.ToString()); }
        }

        public static Primitive Width
        {
            set { Run(() => Window.ClientSize = new Size((int)value.Number, Window.ClientSize.Height)); }
        }

        public static Primitive Height
        {
            set { Run(() => Window.ClientSize = new Size(Window.ClientSize.Width, (int)value.Number)); }
        }

        public static Primitive BrushColor
        {
            // Color.FromName knows only color names, so a hex value such as #FF0000 gives a color
            // whose ARGB value is zero. The Small Basic library also accepts hex colors.
            set { brush = new SolidBrush(Color.FromName(value.ToString())); }
        }

        public static void DrawText(Primitive x, Primitive y, Primitive text)
        {
            Paint(picture => picture.DrawString(text.ToString(), Window.Font, brush, (float)x.Number, (float)y.Number));
        }

        public static void FillRectangle(Primitive x, Primitive y, Primitive width, Primitive height)
        {
            Paint(picture => picture.FillRectangle(brush, (float)x.Number, (float)y.Number, (float)width.Number, (float)height.Number));
        }

        internal static Form Window
        {
            get
            {
                lock (opening)
                {
                    if (window == null)
                    {
                        var opened = new ManualResetEventSlim();
                        uiThread = new Thread(() =>
                        {
                            window = new Surface();
                            window.Load += (sender, e) => opened.Set();
                            Application.Run(window);
                        });
                        uiThread.SetApartmentState(ApartmentState.STA);
                        uiThread.Start();
                        opened.Wait();
                    }
                    return window;
                }
            }
        }

        internal static void Run(Action change) => Window.Invoke(change);

        // A new event does not wait for a handler that still runs.
        internal static void Raise(Action handler)
        {
            if (handler != null)
            {
                new Thread(() => handler()) { IsBackground = true }.Start();
            }
        }

        // Typed characters are handled one after another, in the order they were typed.
        internal static void Type(char key)
        {
            typing = typing.ContinueWith(previous =>
            {
                LastText = key.ToString();
                TextInput?.Invoke();
            });
        }

        internal static void WaitUntilClosed() => uiThread?.Join();

        private static void Paint(Action<Graphics> draw)
        {
            Run(() =>
            {
                using (Graphics picture = Graphics.FromImage(Window.BackgroundImage))
                {
                    draw(picture);
                }
                Window.Invalidate();
            });
        }

        // A white surface that keeps what is drawn on it and hands every typed character on.
        private sealed class Surface : Form
        {
            public Surface()
            {
                BackgroundImage = new Bitmap(Screen.PrimaryScreen.Bounds.Width, Screen.PrimaryScreen.Bounds.Height);
                using (Graphics picture = Graphics.FromImage(BackgroundImage))
                {
                    picture.Clear(Color.White);
                }
                BackgroundImageLayout = ImageLayout.None;
                KeyPreview = true;
                KeyPress += (sender, e) =>
                {
                    if (e.KeyChar != '\r')
                    {
                        Type(e.KeyChar);
                    }
                };
            }

            // Enter goes to TextInput and presses no button.
            protected override bool ProcessDialogKey(Keys keyData)
            {
                if (keyData != Keys.Enter)
                {
                    return base.ProcessDialogKey(keyData);
                }
                Type('\r');
                return true;
            }

            // Closing the window ends the program, with any handler that still runs.
            protected override void OnFormClosed(FormClosedEventArgs e) => Environment.Exit(0);
        }
    }

    public static class Controls
    {
        private static readonly Dictionary<string, Control> named = new Dictionary<string, Control>();

        public static event Action ButtonClicked;

        public static Primitive LastClickedButton { get; private set; }

        public static Primitive AddButton(Primitive caption, Primitive left, Primitive top)
        {
            var button = new Button { Text = caption.ToString(), AutoSize = true };
            button.Click += (sender, e) =>
            {
                LastClickedButton = button.Name;
                GraphicsWindow.Raise(ButtonClicked);
            };
            return Add(button, "Button", left, top);
        }

        public static Primitive AddTextBox(Primitive left, Primitive top) => Add(new TextBox(), "TextBox", left, top);

        public static void SetButtonCaption(Primitive buttonName, Primitive caption) => Change(buttonName, control => control.Text = caption.ToString());

        public static void SetTextBoxText(Primitive textBoxName, Primitive text) => Change(textBoxName, control => control.Text = text.ToString());

        public static void HideControl(Primitive controlName) => Change(controlName, control => control.Visible = false);

        public static void ShowControl(Primitive controlName) => Change(controlName, control => control.Visible = true);

        private static Primitive Add(Control control, string kind, Primitive left, Primitive top)
        {
            control.Name = kind + (named.Count + 1);
            control.Location = new Point((int)left.Number, (int)top.Number);
            named[control.Name] = control;
            GraphicsWindow.Run(() => GraphicsWindow.Window.Controls.Add(control));
            return control.Name;
        }

        private static void Change(Primitive controlName, Action<Control> change)
        {
            Control control = named[controlName.ToString()];
            GraphicsWindow.Run(() => change(control));
        }
    }
}
