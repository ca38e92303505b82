// Stand-in for WPF's System.Windows.Threading.Dispatcher (WindowsBase) as 023's SyncWorker calls it:
// CurrentDispatcher on the UI thread, Invoke(Action) from the worker. Mono's WindowsBase leaves
// Invoke(Action) unimplemented, and runs its queue only in Dispatcher.Run, which a WinForms program
// never calls. Here the callback runs on the thread that took CurrentDispatcher, through that
// thread's WinForms message loop (its synchronization context), and Invoke waits for it.
using System.Threading;
using System.Windows.Forms;

namespace System.Windows.Threading
{
  public sealed class Dispatcher
  {
    [ThreadStatic]
    private static Dispatcher s_Current;

    private readonly Thread _thread = Thread.CurrentThread;
    private readonly SynchronizationContext _context = SynchronizationContext.Current as WindowsFormsSynchronizationContext ?? new WindowsFormsSynchronizationContext();

    private Dispatcher()
    {
    }

    /// <summary>The dispatcher of the calling thread, made on first use.</summary>
    public static Dispatcher CurrentDispatcher => s_Current ?? (s_Current = new Dispatcher());

    /// <summary>Runs the callback on the dispatcher's thread and returns when it is done; its
    /// exception reaches the caller.</summary>
    public void Invoke(Action callback)
    {
      if (Thread.CurrentThread == _thread)
        callback();
      else
        _context.Send(_ => callback(), null);
    }
  }
}
