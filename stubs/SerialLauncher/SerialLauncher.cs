// A stand-in for the serial event thread of .NET's SerialPort, for Mono, which never raises
// DataReceived. SerialLauncher.exe runs the program (AD60App2017.exe beside it) in its own
// process by calling its entry point; SerialEventPump, started before it, raises DataReceived
// (Mono's internal SerialPort.OnDataReceived) on a worker thread for every open SerialPort of the
// open forms and their controls while bytes wait, one call at a time per port, as .NET does.
using System;
using System.Collections.Generic;
using System.IO;
using System.IO.Ports;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;

public static class SerialLauncher
{
    [STAThread]
    static int Main(string[] args)
    {
        Assembly app = Assembly.LoadFrom(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AD60App2017.exe"));
        SerialEventPump.Start();
        MethodInfo main = app.EntryPoint;
        object r = main.Invoke(null, main.GetParameters().Length == 0 ? null : new object[] { args });
        return r is int ? (int)r : 0;
    }
}

public static class SerialEventPump
{
    const BindingFlags Inner = BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public | BindingFlags.DeclaredOnly;
    static readonly MethodInfo Raise = typeof(SerialPort).GetMethod("OnDataReceived", BindingFlags.Instance | BindingFlags.NonPublic,
        null, new[] { typeof(SerialDataReceivedEventArgs) }, null);
    static readonly ConstructorInfo NewArgs = typeof(SerialDataReceivedEventArgs).GetConstructor(BindingFlags.Instance | BindingFlags.NonPublic,
        null, new[] { typeof(SerialData) }, null);
    static readonly HashSet<SerialPort> Busy = new HashSet<SerialPort>();
    static readonly Dictionary<Type, FieldInfo[]> PortFields = new Dictionary<Type, FieldInfo[]>();
    static Thread poller;

    /// <summary>Starts the worker thread once per process; later calls do nothing.</summary>
    public static void Start()
    {
        lock (Busy)
        {
            if (poller != null) return;
            poller = new Thread(Poll) { IsBackground = true, Name = "SerialEventPump" };
            poller.Start();
        }
    }

    static void Poll()
    {
        while (true)
        {
            Thread.Sleep(25);
            var ports = new HashSet<SerialPort>();
            try
            {
                foreach (Form f in Application.OpenForms.Cast<Form>().ToArray()) Collect(f, ports);
            }
            catch (InvalidOperationException) { continue; }   // a form or control came or went meanwhile
            foreach (SerialPort p in ports) RaiseWhenWaiting(p);
        }
    }

    static void Collect(Control c, HashSet<SerialPort> ports)
    {
        foreach (FieldInfo f in FieldsOf(c.GetType()))
        {
            var p = f.GetValue(c) as SerialPort;
            if (p != null) ports.Add(p);
        }
        foreach (Control child in c.Controls.Cast<Control>().ToArray()) Collect(child, ports);
    }

    static FieldInfo[] FieldsOf(Type type)
    {
        lock (PortFields)
        {
            FieldInfo[] found;
            if (!PortFields.TryGetValue(type, out found))
            {
                var list = new List<FieldInfo>();
                for (Type t = type; t != null && t != typeof(Control); t = t.BaseType)
                    list.AddRange(t.GetFields(Inner).Where(f => f.FieldType == typeof(SerialPort)));
                PortFields[type] = found = list.ToArray();
            }
            return found;
        }
    }

    static void RaiseWhenWaiting(SerialPort p)
    {
        lock (Busy)
        {
            if (Busy.Contains(p)) return;
            try { if (!p.IsOpen || p.BytesToRead == 0) return; }
            catch (Exception) { return; }
            Busy.Add(p);
        }
        ThreadPool.QueueUserWorkItem(_ =>
        {
            try { Raise.Invoke(p, new[] { NewArgs.Invoke(new object[] { SerialData.Chars }) }); }
            catch (Exception e) { Console.Error.WriteLine("DataReceived: " + (e.InnerException ?? e)); }
            finally { lock (Busy) Busy.Remove(p); }
        });
    }
}
