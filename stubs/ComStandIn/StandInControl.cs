// Stand-in for a COM control: there is no COM here. A managed IConnectionPointContainer serving the
// event interfaces it is made with, whose connection points keep their advised sinks and fire an
// event on them; and the runtime's part of COM events, which creates the event provider named by
// an _Event interface's ComEventInterfaceAttribute with the control.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;

namespace ComStandIn
{
    public sealed class StandInControl : IConnectionPointContainer
    {
        // CONNECT_E_NOCONNECTION: no such connection point, or no such cookie.
        internal const int NoConnection = unchecked((int)0x80040200);

        private readonly Dictionary<Guid, StandInConnectionPoint> points = new Dictionary<Guid, StandInConnectionPoint>();

        public StandInControl(params Type[] eventInterfaces)
        {
            foreach (var type in eventInterfaces)
                points[type.GUID] = new StandInConnectionPoint(this, type);
        }

        public void FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP)
        {
            if (!points.TryGetValue(riid, out var point)) throw new COMException("No connection point for " + riid, NoConnection);
            ppCP = point;
        }

        public void EnumConnectionPoints(out IEnumConnectionPoints ppEnum) => throw new NotImplementedException();

        /// <summary>
        /// Raises the event on every sink advised on the interface's connection point, in the order
        /// they were advised. Values the handlers write to out and ref arguments come back in args.
        /// </summary>
        public void Fire(Type eventInterface, string eventName, params object[] args)
        {
            MethodInfo method = eventInterface.GetMethod(eventName);
            foreach (var sink in points[eventInterface.GUID].Sinks)
                method.Invoke(sink, args);
        }
    }

    public sealed class StandInConnectionPoint : IConnectionPoint
    {
        private readonly StandInControl container;
        private readonly Type eventInterface;
        private readonly SortedDictionary<int, object> sinks = new SortedDictionary<int, object>();
        private int lastCookie;

        internal StandInConnectionPoint(StandInControl container, Type eventInterface)
        {
            this.container = container;
            this.eventInterface = eventInterface;
        }

        internal IEnumerable<object> Sinks => sinks.Values.ToList();

        public void GetConnectionInterface(out Guid pIID) => pIID = eventInterface.GUID;

        public void GetConnectionPointContainer(out IConnectionPointContainer ppCPC) => ppCPC = container;

        public void Advise(object pUnkSink, out int pdwCookie)
        {
            pdwCookie = ++lastCookie;
            sinks.Add(pdwCookie, pUnkSink);
        }

        public void Unadvise(int dwCookie)
        {
            if (!sinks.Remove(dwCookie)) throw new COMException("No sink advised under " + dwCookie, StandInControl.NoConnection);
        }

        public void EnumConnections(out IEnumConnections ppEnum) => throw new NotImplementedException();
    }

    public static class ComEvents
    {
        /// <summary>
        /// What the runtime does for a COM object's events: the provider that TEvent's
        /// ComEventInterfaceAttribute names, created with the control.
        /// </summary>
        public static TEvent Provider<TEvent>(object control)
        {
            var attribute = typeof(TEvent).GetCustomAttribute<ComEventInterfaceAttribute>();
            return (TEvent)Activator.CreateInstance(attribute.EventProvider,
                BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic, null, new[] { control }, null);
        }
    }
}
