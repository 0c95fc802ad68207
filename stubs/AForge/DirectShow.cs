// Stand-in for AForge.Video.DirectShow (not served by any package registry; DirectShow is Windows-only):
// a machine with no camera attached. The device list is empty and no device can be opened.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Drawing;
using AForge.Video;

namespace AForge.Video.DirectShow
{
    public static class FilterCategory
    {
        public static readonly Guid VideoInputDevice = new Guid("1eadd636-165d-49f9-91b6-de0177aa6d8c");
    }

    public class FilterInfo
    {
        public FilterInfo(string name, string monikerString)
        {
            Name = name;
            MonikerString = monikerString;
        }

        public string Name { get; }
        public string MonikerString { get; }
    }

    /// <summary>The devices of a category; this machine has none.</summary>
    public class FilterInfoCollection : ReadOnlyCollection<FilterInfo>
    {
        public FilterInfoCollection(Guid category) : base(new List<FilterInfo>())
        {
        }
    }

    public class VideoCapabilities
    {
        public VideoCapabilities(Size frameSize)
        {
            FrameSize = frameSize;
        }

        public Size FrameSize { get; }
    }

    /// <summary>A capture device by moniker; with no camera attached none can be opened.</summary>
    public class VideoCaptureDevice
    {
        public VideoCaptureDevice(string deviceMoniker)
        {
            throw new ArgumentException("No video capture device " + deviceMoniker + " is attached.", nameof(deviceMoniker));
        }

        public event NewFrameEventHandler NewFrame;

        public VideoCapabilities[] VideoCapabilities { get; } = new VideoCapabilities[0];
        public VideoCapabilities VideoResolution { get; set; }

        public void Start()
        {
        }

        public void SignalToStop()
        {
        }

        public void Stop()
        {
        }
    }
}
