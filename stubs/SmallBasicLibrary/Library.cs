// Stands in for the rest of the Small Basic library that 001_part calls, written from those calls.
using System;

namespace Microsoft.SmallBasic.Library
{
    public static class Timer
    {
        private static readonly System.Timers.Timer ticker = new System.Timers.Timer();

        static Timer()
        {
            ticker.Elapsed += (sender, e) => Tick?.Invoke();
        }

        public static event Action Tick;

        public static Primitive Interval
        {
            set { ticker.Interval = value.Number; }
        }

        public static void Pause() => ticker.Stop();

        public static void Resume() => ticker.Start();
    }

    public static class Clock
    {
        public static Primitive ElapsedMilliseconds => DateTime.UtcNow.Ticks / TimeSpan.TicksPerMillisecond;
    }

    public static class Math
    {
        public static Primitive Pi => System.Math.PI;

        public static Primitive Sin(Primitive angle) => System.Math.Sin(angle.Number);

        public static Primitive Cos(Primitive angle) => System.Math.Cos(angle.Number);

        public static Primitive Power(Primitive baseNumber, Primitive exponent) => System.Math.Pow(baseNumber.Number, exponent.Number);
    }

    public static class Text
    {
        public static Primitive GetCharacterCode(Primitive character) => character.ToString()[0];

        public static Primitive Append(Primitive text1, Primitive text2) => text1.ToString() + text2.ToString();
    }

    public static class TextWindow
    {
        // This program never shows the text window, so there is nothing to wait for.
        public static void PauseIfVisible()
        {
        }
    }

    public static class Program
    {
        public static void End() => Environment.Exit(0);
    }
}

namespace Microsoft.SmallBasic.Library.Internal
{
    public static class SmallBasicApplication
    {
        public static void BeginProgram()
        {
        }

        // The program runs while its window is open.
        public static void EndProgram() => GraphicsWindow.WaitUntilClosed();
    }
}
