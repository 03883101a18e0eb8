/*
 * Runs a timed triple loop of DLIN cubed iterations on the UI thread and keeps the window
 * responsive by pumping the dispatcher on every iteration. A 100 ms DispatcherTimer reads the
 * shared fields TEKPOS, PROC and TIM and shows progress per tick, percent done and elapsed
 * seconds. The start button toggles: a click while idle runs TESTPROG, and a click during a run,
 * delivered through DoEvents, sets KONEC so all three loops break. DLIN starts at 64 and can be
 * replaced through an input box.
 */
using System;
using System.Diagnostics;
using System.Windows;
using System.Windows.Threading;
using Microsoft.VisualBasic;

namespace tstpcwpf
{
    public partial class wpfPC : Window
    {
        private double TIM;
        private double PROC;
        private double TEKPOS;
        private double DLIN;
        private double OLDPOS;
        private bool START;
        private bool KONEC;
        private DispatcherTimer timSEC;

        public wpfPC()
        {
            Loaded += wpfPC_Loaded;
            InitializeComponent();
        }

        private void wpfPC_Loaded(object sender, RoutedEventArgs e)
        {
            // TESTPROG starts this timer, so it relies on Loaded having run first.
            timSEC = new DispatcherTimer();
            timSEC.Tick += timSEC_Tick;
            timSEC.Interval = new TimeSpan(0, 0, 0, 0, 100);
            START = false;
            KONEC = false;
            DLIN = 64;
            cmbVVOD.Content = "Число" + Conversion.Str(DLIN);
        }

        private void cmbEXIT_Click(object sender, RoutedEventArgs e)
        {
            Environment.Exit(0);
        }

        private void cmbSTART_Click(object sender, RoutedEventArgs e)
        {
            if (START)
            {
                // This click is handled while TESTPROG is still running, inside DoEvents; the
                // loops see KONEC when control returns to them.
                KONEC = true;
            }
            else
            {
                KONEC = false;
                TESTPROG();
            }
        }

        private void cmbVVOD_Click(object sender, RoutedEventArgs e)
        {
            string text = Interaction.InputBox("Введите число циклов", "", "");
            if (!string.IsNullOrEmpty(text))
            {
                // Val reads only a leading number, so text with none gives 0; lastI is then -1 and
                // a run does no iterations.
                DLIN = Conversion.Val(text);
                cmbVVOD.Content = "Число" + Conversion.Str(DLIN);
            }
        }

        private void timSEC_Tick(object sender, EventArgs e)
        {
            // The change in flat index since the last tick is the number of iterations done in one
            // 100 ms interval.
            lblSKOR.Content = Conversion.Str(TEKPOS - OLDPOS);
            lblPROC.Content = Conversion.Str(PROC);
            lblTIME.Content = Conversion.Str(TIM);
            OLDPOS = TEKPOS;
        }

        private void TESTPROG()
        {
            OLDPOS = 0;
            cmbSTART.Content = "СТОП";
            START = true;
            double I, J, K, ZNAC;
            double startTime = (double)Stopwatch.GetTimestamp() / Stopwatch.Frequency;
            timSEC.Start();

            // The bound DLIN - 1 with <= runs each loop DLIN times, so 64 gives 262144 iterations
            // in all.
            double lastI = DLIN - 1;
            for (I = 0; I <= lastI; I++)
            {
                double lastJ = DLIN - 1;
                for (J = 0; J <= lastJ; J++)
                {
                    double lastK = DLIN - 1;
                    for (K = 0; K <= lastK; K++)
                    {
                        // Flat index of the current iteration; with DLIN 64, I=1 J=2 K=3 gives
                        // 3+128+4096=4227.
                        TEKPOS = K + DLIN * J + DLIN * DLIN * I;
                        // The last iteration gives (DLIN^3 - 1) / DLIN^3 * 100, about 99.9996 for
                        // 64, so PROC never shows 100.
                        PROC = TEKPOS / Math.Pow(DLIN, 3) * 100;
                        ZNAC = Math.Sin(I) * Math.Cos(J) * Math.Exp(K / DLIN);
                        TIM = (double)Stopwatch.GetTimestamp() / Stopwatch.Frequency - startTime;
                        DoEvents();
                        if (KONEC)
                        {
                            break;
                        }
                    }
                    if (KONEC)
                    {
                        break;
                    }
                }
                if (KONEC)
                {
                    break;
                }
            }

            timSEC.Stop();
            cmbSTART.Content = "СТАРТ";
            START = false;
            // KONEC stays true after a run; cmbSTART_Click clears it before the next run.
            KONEC = true;
        }

        private void DoEvents()
        {
            // Invoke at Background priority waits until queued higher-priority work such as input,
            // rendering and timer ticks has run, then runs the empty callback.
            System.Windows.Application.Current.Dispatcher.Invoke(DispatcherPriority.Background, new Action(doNothing));
        }

        private void doNothing()
        {
        }
    }
}
