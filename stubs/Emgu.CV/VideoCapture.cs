// Stands in for Emgu.CV's camera capture (VideoCapture, Mat): camera N is the image file named by the environment variable CAMERA_N_IMAGE.
using System;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

namespace Emgu.CV
{
    public class VideoCapture
    {
        public enum API { Any }

        // The camera's picture; null when no device answers at this index.
        private readonly Bitmap _image;

        private readonly Timer _timer = new Timer { Interval = 40 };

        public event EventHandler ImageGrabbed;

        public VideoCapture(int camIndex, API captureApi)
        {
            string path = Environment.GetEnvironmentVariable("CAMERA_" + camIndex + "_IMAGE");
            if (File.Exists(path))
                using (var file = Image.FromFile(path))
                    _image = new Bitmap(file);
            _timer.Tick += (sender, e) => ImageGrabbed?.Invoke(this, EventArgs.Empty);
        }

        public IntPtr Ptr => _image == null ? IntPtr.Zero : new IntPtr(1);

        public void Start()
        {
            if (_image != null)
                _timer.Start();
        }

        public void Stop()
        {
            _timer.Stop();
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

    public class Mat
    {
        internal Bitmap Frame;

        public Bitmap ToBitmap() => Frame == null ? null : new Bitmap(Frame);
    }
}

namespace Emgu.CV.CvEnum
{
    // CameraControl imports this namespace but uses none of its types; this one keeps the namespace.
    public enum Unused { None }
}
