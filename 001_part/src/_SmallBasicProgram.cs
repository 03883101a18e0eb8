/*
 * Times a nested-loop benchmark in a small Small Basic window with three buttons and three text
 * boxes. Clicking "СТАРТ" runs testprog over dlin³ positions. While it runs, it shows the percent
 * done and the elapsed milliseconds. Every 100 ms, the timer handler shows how many positions were
 * processed since the previous tick. The "Число" button switches keyboard input into digit-entry
 * mode, and intext builds the new dlin from the typed digits. The shared flags start, konec and
 * flag link the click, text-input and timer handlers to the running loop.
 */
using Microsoft.SmallBasic.Library;
using Microsoft.SmallBasic.Library.Internal;
internal sealed class _SmallBasicProgram {
  private static Primitive bvvod;
  private static Primitive bstart;
  private static Primitive bexit;
  private static Primitive tproc;
  private static Primitive ttime;
  private static Primitive tskor;
  private static Primitive knop;
  private static Primitive sim;
  private static Primitive kod;
  private static Primitive start;
  private static Primitive konec;
  private static Primitive dlin;
  private static Primitive flag;
  private static Primitive ss;
  private static Primitive oldpos;
  private static Primitive tt;
  private static Primitive i;
  private static Primitive j;
  private static Primitive k;
  private static Primitive tekpos;
  private static Primitive proc;
  private static Primitive sum;
  private static Primitive tim;
  internal static void _Main() {
    SmallBasicApplication.BeginProgram();
    GraphicsWindow.Title = "Проверка скорости компьютера";
    GraphicsWindow.Width = 300d;
    GraphicsWindow.Height = 250d;
    bvvod = Controls.AddButton("Число", 10d, 200d);
    bstart = Controls.AddButton("СТАРТ", 128d, 200d);
    bexit = Controls.AddButton("Выход", 224d, 200d);
    tproc = Controls.AddTextBox(120d, 50d);
    ttime = Controls.AddTextBox(120d, 100d);
    tskor = Controls.AddTextBox(120d, 150d);
    GraphicsWindow.BrushColor = "black";
    GraphicsWindow.DrawText(10d, 50d, "Процент");
    GraphicsWindow.DrawText(10d, 100d, "Время");
    GraphicsWindow.DrawText(10d, 150d, "Скорость");
    Controls.ButtonClicked += knoklik;
    GraphicsWindow.TextInput += intext;
    // The timer is only resumed and paused by testprog, so the speed box updates only while a run
    // is in progress.
    Timer.Tick += timsec;
    start = 0;
    konec = 0;
    // Default size of 64 gives 64³ = 262144 positions per run.
    dlin = 64;
    flag = 0;
    Timer.Interval = 100;
    Controls.SetButtonCaption(bvvod, "Число " + dlin);
    TextWindow.PauseIfVisible();
    SmallBasicApplication.EndProgram();
  }
  internal static void knoklik() {
    knop = Controls.LastClickedButton;
    if (Primitive.ConvertToBoolean(knop == bvvod)) {
      GraphicsWindow.DrawText(10d, 15d, "Введите число:");
      flag = 1;
      ss = "";
      Controls.HideControl(bstart);
      Controls.HideControl(bvvod);
    }
    else if (Primitive.ConvertToBoolean(knop == bstart)) {
      // A nonzero start means a run is in progress, so the same button acts as "СТОП" and only
      // raises konec for the loop to see.
      if (Primitive.ConvertToBoolean(start != 0)) {
        konec = 1;
      }
      else {
        // testprog leaves konec at 1 when it finishes, so it must be cleared here or a new run
        // would stop after its first position.
        konec = 0;
        testprog();
      }
    }
    else if (Primitive.ConvertToBoolean(knop == bexit)) {
      Program.End();
    }
  }
  internal static void testprog() {
    oldpos = 0;
    Controls.SetButtonCaption(bstart, "СТОП");
    start = 1;
    // Baseline for the elapsed time shown in ttime.
    tt = Clock.ElapsedMilliseconds;
    Timer.Resume();
    i = 0;
    while (Primitive.ConvertToBoolean(i <= dlin - 1)) {
      j = 0;
      while (Primitive.ConvertToBoolean(j <= dlin - 1)) {
        k = 0;
        while (Primitive.ConvertToBoolean(k <= dlin - 1)) {
          // Flattens (i, j, k) into one index. With dlin = 64 and i = 32, j = 0, k = 0, tekpos =
          // 131072 and proc = 131072 / 262144 * 100 = 50; the last position gives just under 100.
          tekpos = k + dlin * j + dlin * dlin * i;
          proc = tekpos / Math.Power(dlin, 3d) * 100d;
          sum = Math.Sin(i) * Math.Cos(j) * Math.Power(Math.Pi, k / dlin);
          tim = Clock.ElapsedMilliseconds - tt;
          Controls.SetTextBoxText(tproc, proc);
          Controls.SetTextBoxText(ttime, tim);
          // konec is checked on every inner step, and each loop level breaks in turn so a stop
          // request leaves all three loops.
          if (Primitive.ConvertToBoolean(konec != 0)) {
            break;
          }
          k += 1;
        }
        if (Primitive.ConvertToBoolean(konec != 0)) {
          break;
        }
        j += 1;
      }
      if (Primitive.ConvertToBoolean(konec != 0)) {
        break;
      }
      i += 1;
    }
    Timer.Pause();
    Controls.SetButtonCaption(bstart, "СТАРТ");
    start = 0;
    konec = 1;
  }
  internal static void timsec() {
    // Positions covered during the last timer interval, so a higher number means a faster machine.
    Controls.SetTextBoxText(tskor, tekpos - oldpos);
    oldpos = tekpos;
  }
  internal static void intext() {
    if (Primitive.ConvertToBoolean(flag != 0)) {
      sim = GraphicsWindow.LastText;
      // Code 13 is Enter, which ends entry; codes 48–57 are the digits 0–9, and any other key is
      // ignored.
      kod = Text.GetCharacterCode(sim);
      if (Primitive.ConvertToBoolean(kod == 13)) {
        flag = 0;
        Controls.ShowControl(bstart);
        Controls.ShowControl(bvvod);
        GraphicsWindow.BrushColor = "white";
        // Paints over the prompt and typed digits with white to erase them.
        GraphicsWindow.FillRectangle(10d, 15d, 150d, 30d);
        GraphicsWindow.BrushColor = "black";
        if (Primitive.ConvertToBoolean(ss != "")) {
          // Adding 0 turns the digit text into a number; if no digits were typed, dlin keeps its
          // old value.
          dlin = ss + 0;
          Controls.SetButtonCaption(bvvod, "Число " + dlin);
        }
      }
      else if (Primitive.ConvertToBoolean(Primitive.op_And((kod > 47), (kod < 58)))) {
        ss = Text.Append(ss, sim);
        GraphicsWindow.BrushColor = "white";
        GraphicsWindow.FillRectangle(120d, 15d, 50d, 30d);
        GraphicsWindow.BrushColor = "black";
        GraphicsWindow.DrawText(120d, 15d, ss);
      }
    }
  }
}
