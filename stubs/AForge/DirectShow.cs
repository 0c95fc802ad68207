// Stand-in for AForge.Video.DirectShow (not served by any package registry; DirectShow is Windows-only):
// one attached camera. The device list holds it, it offers two frame sizes, and once started it raises
// NewFrame five times a second with a generated picture (a plate with eight nozzles and a moving mark)
// until it is signalled to stop. The picture holds no text: libgdiplus fonts used on this thread beside
// the user interface's corrupt each other.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Drawing;
using System.Threading;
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

    /// <summary>The devices of a category: this machine has one video input device, the camera.</summary>
    public class FilterInfoCollection : ReadOnlyCollection<FilterInfo>
    {
        internal const string CameraName = "USB Camera";
        internal const string CameraMoniker = @"@device:pnp:\\?\usb#camera#0";

        public FilterInfoCollection(Guid category) : base(new List<FilterInfo>())
        {
            if (category == FilterCategory.VideoInputDevice)
                Items.Add(new FilterInfo(CameraName, CameraMoniker));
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

    /// <summary>The capture device by moniker: only the attached camera can be opened.</summary>
    public class VideoCaptureDevice
    {
        private const int FrameInterval = 200;
        private Thread _thread;
        private ManualResetEvent _stop;

        public VideoCaptureDevice(string deviceMoniker)
        {
            if (deviceMoniker != FilterInfoCollection.CameraMoniker)
                throw new ArgumentException("No video capture device " + deviceMoniker + " is attached.", nameof(deviceMoniker));
            VideoCapabilities = new[] { new VideoCapabilities(new Size(640, 480)), new VideoCapabilities(new Size(1280, 720)) };
        }

        public event NewFrameEventHandler NewFrame;

        public VideoCapabilities[] VideoCapabilities { get; }

        /// <summary>The frame size used from the next Start; unset, the device's first.</summary>
        public VideoCapabilities VideoResolution { get; set; }

        /// <summary>Starts the capture, unless it runs.</summary>
        public void Start()
        {
            if (_thread != null && _thread.IsAlive)
                return;
            var size = (VideoResolution ?? VideoCapabilities[0]).FrameSize;
            var stop = _stop = new ManualResetEvent(false);
            _thread = new Thread(() => Capture(size, stop)) { IsBackground = true, Name = "VideoCaptureDevice" };
            _thread.Start();
        }

        /// <summary>Asks the capture to end after the frame it is on, without waiting.</summary>
        public void SignalToStop()
        {
            _stop?.Set();
        }

        /// <summary>Ends the capture and waits until it has ended.</summary>
        public void Stop()
        {
            SignalToStop();
            _thread?.Join();
        }

        private void Capture(Size size, ManualResetEvent stop)
        {
            var number = 0;
            do
            {
                // As with the device, the frame is valid only while the handlers run.
                using (var frame = DrawFrame(size, number++))
                {
                    try
                    {
                        NewFrame?.Invoke(this, new NewFrameEventArgs(frame));
                    }
                    catch (Exception)
                    {
                        // A handler that fails loses this frame; the camera goes on sending.
                    }
                }
            } while (!stop.WaitOne(FrameInterval));
        }

        private static Bitmap DrawFrame(Size size, int number)
        {
            var frame = new Bitmap(size.Width, size.Height);
            using (var g = Graphics.FromImage(frame))
            {
                g.Clear(Color.FromArgb(60, 64, 72));
                var plate = new Rectangle(size.Width / 8, size.Height / 8, size.Width * 3 / 4, size.Height * 3 / 4);
                g.FillRectangle(Brushes.Silver, plate);
                g.DrawRectangle(Pens.Black, plate);
                var diameter = plate.Height / 5;
                for (var row = 0; row < 2; row++)
                    for (var column = 0; column < 4; column++)
                        g.FillEllipse(Brushes.DarkOrange, plate.Left + plate.Width * (2 * column + 1) / 8 - diameter / 2,
                            plate.Top + plate.Height * (2 * row + 1) / 4 - diameter / 2, diameter, diameter);
                var mark = number % 40 * size.Width / 40;
                g.FillRectangle(Brushes.LimeGreen, mark, size.Height - size.Height / 16, size.Width / 40, size.Height / 16);
            }
            return frame;
        }
    }
}
