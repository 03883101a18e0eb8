// Runs the compiled Small Basic program as its start does, on the display that the tests run under,
// and uses it with xdotool as a user would.
using System;
using System.Diagnostics;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using Xunit;

/// <summary>
/// The static constructor starts the program once for the whole class, so every test shares one
/// window and sees whatever state the tests before it left.
/// </summary>
public class ProgramTests
{
    private static readonly Form window;
    private static readonly string[] captionsAtStart;

    // Nothing that runs on the window's thread may read these fields before they are set.
    static ProgramTests()
    {
        // Windows Forms starts up here first, so that the program's UI thread does not race this one into it.
        Assert.Empty(Application.OpenForms);
        // The program runs on a background thread so that it does not keep the test process alive
        // once the tests end.
        new Thread(_SmallBasicProgram._Main) { IsBackground = true }.Start();
        WaitFor(() => Application.OpenForms.Count > 0);
        Form form = Application.OpenForms[0];
        // The buttons belong to the window's thread, so their captions are read through Invoke on
        // that thread.
        Func<string[]> read = () => form.Controls.OfType<Button>().Select(button => button.Text).ToArray();
        string[] captions = null;
        // The caption of Число is the last thing the start sets.
        WaitFor(() => (captions = (string[])form.Invoke(read)).Length == 3 && captions[0] != "Число");
        captionsAtStart = captions;
        window = form;
    }

    /// <summary>
    /// Invoke blocks until the window's thread has run the read and hands back its result, so every
    /// read sees the controls as that thread does.
    /// </summary>
    private static T On<T>(Func<T> read) => (T)window.Invoke(read);

    private static string TextOf(string name) => On(() => window.Controls[name].Text);

    /// <summary>
    /// The invariant culture makes a value such as 99.9 parse the same under any system locale.
    /// </summary>
    private static double NumberIn(string name) => double.Parse(TextOf(name), CultureInfo.InvariantCulture);

    private static bool Shown(string name) => On(() => window.Controls[name].Visible);

    /// <summary>
    /// Polls every 20 ms and fails the test with an assertion once the given number of seconds has
    /// passed.
    /// </summary>
    private static void WaitFor(Func<bool> condition, int seconds = 20)
    {
        Stopwatch waited = Stopwatch.StartNew();
        while (!condition())
        {
            Assert.True(waited.Elapsed.TotalSeconds < seconds, "waited too long");
            Thread.Sleep(20);
        }
    }

    /// <summary>
    /// ReadToEnd waits until xdotool closes its output, so each command has finished before the
    /// next one is sent.
    /// </summary>
    private static string Xdo(string command)
    {
        var start = new ProcessStartInfo("xdotool", command) { UseShellExecute = false, RedirectStandardOutput = true };
        using (Process xdotool = Process.Start(start))
        {
            return xdotool.StandardOutput.ReadToEnd();
        }
    }

    private static void Click(string name)
    {
        Point at = On(() => window.Controls[name].Location);
        // The pointer goes 10 pixels right of and below the control's top-left corner, so the
        // click lands inside the control rather than on its edge.
        Xdo($"mousemove --window {On(() => window.Handle)} {at.X + 10} {at.Y + 10} click 1");
    }

    // Whether anything but white is painted in the given part of the window.
    private static bool Inked(int left, int top, int width, int height) => On(() =>
    {
        // The pixels are read inside one call on the window's thread, so nothing can be painted on
        // the bitmap between reads.
        var picture = (Bitmap)window.BackgroundImage;
        for (int x = left; x < left + width; x++)
        {
            for (int y = top; y < top + height; y++)
            {
                // The colors are compared as ARGB values because GetPixel gives an unnamed color,
                // which is never equal to the named Color.White even when its channels match.
                if (picture.GetPixel(x, y).ToArgb() != Color.White.ToArgb())
                {
                    return true;
                }
            }
        }
        return false;
    });

    /// <summary>
    /// Button1 disappearing shows that the program is taking typed digits; for "40" the wait ends
    /// when the caption reads "Число 40".
    /// </summary>
    private static void SetNumber(string digits)
    {
        Click("Button1");
        WaitFor(() => !Shown("Button1"));
        Xdo($"type {digits}");
        Xdo("key Return");
        WaitFor(() => TextOf("Button1") == "Число " + digits);
    }

    [Fact]
    public void StartOpensTheWindow()
    {
        Assert.Equal("Проверка скорости компьютера", On(() => window.Text));
        Assert.Equal(new Size(300, 250), On(() => window.ClientSize));
        Assert.Equal(new[] { "Число 64", "СТАРТ", "Выход" }, captionsAtStart);
        Assert.Equal(new[] { 50, 100, 150 }, On(() => window.Controls.OfType<TextBox>().Select(box => box.Top).ToArray()));
        // Each of these areas lies to the left of a text box, at the heights 50, 100 and 150
        // checked above.
        Assert.True(Inked(10, 50, 100, 20) && Inked(10, 100, 100, 20) && Inked(10, 150, 100, 20));
    }

    [Fact]
    public void NumberTakesTypedDigits()
    {
        Click("Button1");
        WaitFor(() => !Shown("Button1") && !Shown("Button2"));
        Xdo("type 1a2");
        // The ink at x 120 shows that the typed characters have been drawn before the caption is
        // checked.
        WaitFor(() => Inked(120, 15, 50, 30));
        Assert.True(Inked(10, 15, 100, 30));
        Xdo("key Return");
        // The letter a is dropped, so typing "1a2" gives the number 12.
        WaitFor(() => TextOf("Button1") == "Число 12");
        Assert.True(Shown("Button1") && Shown("Button2"));
        // Once Return is pressed, the area where the typed digits were drawn is all white again.
        Assert.False(Inked(10, 15, 150, 30));

        Click("Button1");
        WaitFor(() => !Shown("Button1"));
        // Return with no digits typed keeps the number from before.
        Xdo("key Return");
        WaitFor(() => Shown("Button1"));
        Assert.Equal("Число 12", TextOf("Button1"));
    }

    [Fact]
    public void StartRunsTheLoop()
    {
        SetNumber("10");
        Click("Button2");
        WaitFor(() => TextOf("Button2") == "СТОП");
        WaitFor(() => TextOf("Button2") == "СТАРТ");
        // A run of 10 ends by itself, and the caption goes back to СТАРТ.
        Assert.Equal("99.9", TextOf("TextBox4"));
        Assert.True(NumberIn("TextBox5") > 0);
        Assert.True(NumberIn("TextBox6") > 0);
    }

    [Fact]
    public void StopEndsTheRunEarly()
    {
        SetNumber("40");
        Click("Button2");
        WaitFor(() => TextOf("Button2") == "СТОП");
        Click("Button2");
        WaitFor(() => TextOf("Button2") == "СТАРТ", 10);
        // Pressing СТОП soon after the start leaves the value in TextBox4 between 0 and 50.
        Assert.InRange(NumberIn("TextBox4"), 0, 50);
    }

    [Fact]
    public void ExitEndsTheProgram()
    {
        // The name pattern "." matches any window with a non-empty name, and each output line
        // holds one window id.
        string[] Windows() => Xdo("search --onlyvisible --maxdepth 1 --name .").Split('\n');
        string[] before = Windows();
        // The program is started as a process of its own because exiting ends the whole process.
        // The path is quoted in case it contains spaces.
        using (Process program = Process.Start("mono", $"\"{new Uri(typeof(_SmallBasicProgram).Assembly.CodeBase).LocalPath}\""))
        {
            string started = null;
            WaitFor(() => (started = Windows().Except(before).FirstOrDefault()) != null);
            try
            {
                WaitFor(() =>
                {
                    // The click is repeated about every half second because the first one may
                    // arrive before the button is there.
                    Xdo($"mousemove --window {started} 234 210 click 1");
                    return program.WaitForExit(500);
                });
            }
            finally
            {
                // Killing the process in finally means a failed test leaves no program running.
                if (!program.HasExited)
                {
                    program.Kill();
                }
            }
        }
    }
}
