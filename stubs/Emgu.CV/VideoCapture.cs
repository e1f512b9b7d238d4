// Stands in for Emgu.CV's camera capture (VideoCapture, Mat): camera N is the image file named by the environment variable CAMERA_N_IMAGE.
using System;
using System.Drawing;
using System.IO;

namespace Emgu.CV
{
    public class VideoCapture : IDisposable
    {
        public enum API { Any }

        // The camera's picture; null when no device answers at this index.
        private readonly Bitmap _image;

        // Frames are grabbed every 40 ms on a thread-pool thread, not on the thread that made the capture.
        private readonly System.Threading.Timer _timer;

        public event EventHandler ImageGrabbed;

        public VideoCapture(int camIndex, API captureApi)
        {
            string path = Environment.GetEnvironmentVariable("CAMERA_" + camIndex + "_IMAGE");
            if (File.Exists(path))
                using (var file = Image.FromFile(path))
                    _image = new Bitmap(file);
            // One grab at a time, as a capture's own grab loop runs.
            _timer = new System.Threading.Timer(state => { lock (_timer) ImageGrabbed?.Invoke(this, EventArgs.Empty); });
        }

        private bool _disposed;

        // Zero when no device answers, and once the capture is disposed.
        public IntPtr Ptr => _image == null || _disposed ? IntPtr.Zero : new IntPtr(1);

        public void Start()
        {
            if (_image != null)
                _timer.Change(40, 40);
        }

        public void Stop()
        {
            _timer.Change(System.Threading.Timeout.Infinite, System.Threading.Timeout.Infinite);
        }

        // Waits for a grab under way to end.
        public void Dispose()
        {
            lock (_timer)
            {
                _timer.Dispose();
                _disposed = true;
            }
        }

        public bool Retrieve(Mat image, int flag)
        {
            if (_image == null)
                return false;
            image.Frame?.Dispose();
            image.Frame = new Bitmap(_image);
            return true;
        }
    }

    public class Mat : IDisposable
    {
        internal Bitmap Frame;

        public Bitmap ToBitmap() => Frame == null ? null : new Bitmap(Frame);

        public void Dispose() => Frame?.Dispose();
    }
}

namespace Emgu.CV.CvEnum
{
    // CameraControl imports this namespace but uses none of its types; this one keeps the namespace.
    public enum Unused { None }
}
