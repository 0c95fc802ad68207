// Stand-in for System.Management (WMI) on a machine without WMI: queries list no objects and the
// event watcher never raises an event. Only the members that 005 UsbDetect calls.
using System;
using System.Collections;
using System.Collections.Generic;

namespace System.Management
{
    public class ObjectQuery
    {
        public ObjectQuery(string queryString) { QueryString = queryString; }
        public string QueryString { get; private set; }
    }

    public class EventQuery
    {
        public EventQuery(string queryString) { QueryString = queryString; }
        public string QueryString { get; private set; }
    }

    public class WqlEventQuery : EventQuery
    {
        public WqlEventQuery(string queryString) : base(queryString) { }
    }

    public class ManagementPath
    {
        public ManagementPath(string className) { ClassName = className; }
        public string ClassName { get; private set; }
    }

    /// <summary>A WMI object: its class and its named properties.</summary>
    public class ManagementBaseObject
    {
        private readonly Dictionary<string, object> _properties = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);

        public ManagementBaseObject(string className) { ClassPath = new ManagementPath(className); }
        public ManagementPath ClassPath { get; private set; }
        public object this[string propertyName] { get { return _properties[propertyName]; } }
    }

    public class ManagementObject : ManagementBaseObject
    {
        public ManagementObject(string className) : base(className) { }
    }

    public class ManagementObjectCollection : IEnumerable
    {
        private readonly List<ManagementBaseObject> _objects;

        internal ManagementObjectCollection(List<ManagementBaseObject> objects) { _objects = objects; }

        public ManagementObjectEnumerator GetEnumerator() { return new ManagementObjectEnumerator(_objects.GetEnumerator()); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }

        public class ManagementObjectEnumerator : IEnumerator
        {
            private List<ManagementBaseObject>.Enumerator _inner;

            internal ManagementObjectEnumerator(List<ManagementBaseObject>.Enumerator inner) { _inner = inner; }
            public ManagementBaseObject Current { get { return _inner.Current; } }
            object IEnumerator.Current { get { return Current; } }
            public bool MoveNext() { return _inner.MoveNext(); }
            public void Reset() { throw new NotSupportedException(); }
        }
    }

    /// <summary>Without WMI there is no object of any class, so every query gives an empty collection.</summary>
    public class ManagementObjectSearcher
    {
        private readonly ObjectQuery _query;

        public ManagementObjectSearcher(string queryString) : this(new ObjectQuery(queryString)) { }
        public ManagementObjectSearcher(ObjectQuery query) { _query = query; }

        public ManagementObjectCollection Get() { return new ManagementObjectCollection(new List<ManagementBaseObject>()); }
    }

    public delegate void EventArrivedEventHandler(object sender, EventArrivedEventArgs e);

    public class EventArrivedEventArgs : EventArgs
    {
        public EventArrivedEventArgs(ManagementBaseObject newEvent) { NewEvent = newEvent; }
        public ManagementBaseObject NewEvent { get; private set; }
    }

    /// <summary>Watches for WMI events; without WMI no device is created or deleted, so none arrives.</summary>
    public class ManagementEventWatcher : IDisposable
    {
        public EventQuery Query { get; set; }
        public event EventArrivedEventHandler EventArrived;

        public void Start() { }
        public void Stop() { }
        public void Dispose() { EventArrived = null; }
    }
}
