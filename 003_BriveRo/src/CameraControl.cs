/*
 * Shows a live webcam feed inside a user control and lets the host take a still from it. The
 * constructor opens camera CamIndex and starts grabbing. Each grabbed frame is read into the
 * shared Mat by ProcessFrame on the capture's thread and posted to PictureBoxWebcam on the UI
 * thread. Clicking the shutter pauses grabbing, raises PhotoTaken so the host can read Picture,
 * then resumes. Clicking the swap button switches between cameras 0 and 1 by replacing the capture
 * object. Dispose stops and frees both the capture and the Mat.
 */
using System;
using Emgu.CV;
using Emgu.CV.CvEnum;
using BriveRo.My.Resources;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Threading;

namespace BriveRo
{

    public partial class CameraControl
    {

        /// <summary>
        /// Replaced outright on each camera switch; ProcessFrame and the shutter handler test its
        /// Ptr, so they skip a capture whose native object is gone.
        /// </summary>
        private VideoCapture _capture;

        /// <summary>
        /// One buffer reused for every frame; it must exist before Start, because ProcessFrame
        /// retrieves into it.
        /// </summary>
        private Mat _frame;

        public System.Drawing.Image Picture
        {
            get
            {
                // A copy is returned so the host keeps its picture after the next frame replaces
                // Image. If no frame has arrived yet, there is no picture.
                return PictureBoxWebcam.Image is null ? null : new Bitmap(PictureBoxWebcam.Image);
            }
        }

        /// <summary>
        /// The swap button toggles this between 0 and 1; any other starting index goes to 0 on the
        /// first swap, e.g. 2 becomes 0.
        /// </summary>
        private int CamIndex = 0;

        /// <summary>
        /// True only after Start has succeeded; the shutter does nothing while it is false.
        /// </summary>
        private bool CaptureOnGoing;

        public void StopCam()
        {
            // Any exception from Stop is swallowed, so Dispose and the swap can call this even
            // when capture never started.
            try
            {
                _capture.Stop();
            }
            catch (Exception)
            {
            }
        }

        private void ProcessFrame(object sender, EventArgs e)
        {
            if (_capture != null && _capture.Ptr != IntPtr.Zero)
            {
                _capture.Retrieve(_frame, 0);
                if (_frame is object)
                {
                    // If the conversion or BeginInvoke throws, that frame is dropped and grabbing
                    // carries on.
                    try
                    {
                        // ImageGrabbed comes on the capture's thread: the frame is shown on the control's
                        // own thread, and the frame it replaces is disposed.
                        var frame = _frame.ToBitmap();
                        BeginInvoke((Action)(() =>
                        {
                            var previous = PictureBoxWebcam.Image;
                            PictureBoxWebcam.Image = frame;
                            previous?.Dispose();
                        }));
                    }
                    catch (Exception)
                    {
                    }
                }
            }
        }

        public CameraControl(int CamIndex = 0)
        {
            Load += CameraControl_Load;
            this.CamIndex = CamIndex;
            // This call is required by the designer.
            InitializeComponent();
            _capture = new VideoCapture(CamIndex, VideoCapture.API.Any);
            // The handler is attached before Start so the first grabbed frame is already shown.
            _capture.ImageGrabbed += ProcessFrame;
            _frame = new Mat();
            if (_capture is object)
            {
                try
                {
                    _capture.Start();
                    CaptureOnGoing = true;
                }
                catch (Exception ex)
                {
                    System.Windows.Forms.MessageBox.Show(ex.Message);
                    CaptureOnGoing = false;
                }
            }
        }

        private void CameraControl_Load(object sender, EventArgs e)
        {
            var GP = new GraphicsPath();
            // Clips each button to an ellipse inset by 5 pixels: the 67×67 shutter becomes a 57×57
            // circle and the 48×48 swap button a 38×38 one.
            GP.AddEllipse(5, 5, PictureBoxTakePhoto.Width - 10, PictureBoxTakePhoto.Height - 10);
            PictureBoxTakePhoto.Region = new Region(GP);

            var GP2 = new GraphicsPath();
            GP2.AddEllipse(5, 5, PictureBoxChangeCamera.Width - 10, PictureBoxChangeCamera.Height - 10);
            PictureBoxChangeCamera.Region = new Region(GP2);
        }

        /// <summary>
        /// Raised with null event args; handlers get the still by reading Picture.
        /// </summary>
        public event EventHandler PhotoTaken;

        private void PictureBoxTakePhoto_Click(object sender, EventArgs e)
        {
            if (_capture != null && _capture.Ptr != IntPtr.Zero)
            {
                if (CaptureOnGoing && PictureBoxWebcam.Image is object)
                {
                    // Grabbing stops while handlers run, so the shown frame cannot change under
                    // them. The 300 ms sleep then holds that frame on screen, blocking the UI
                    // thread, before grabbing resumes.
                    _capture.Stop();
                    PhotoTaken?.Invoke(this, null);
                    Thread.Sleep(300);
                    _capture.Start();
                }
            }
        }

        private void PictureBoxChangeCamera_Click(object sender, EventArgs e)
        {
            if (CamIndex == 0)
                CamIndex = 1;
            else
                CamIndex = 0;
            StopCam();
            // Detached before disposal so the old capture stops calling ProcessFrame; the new
            // capture reuses _frame.
            _capture.ImageGrabbed -= ProcessFrame;
            _capture.Dispose();
            _capture = new VideoCapture(CamIndex, VideoCapture.API.Any);
            _capture.ImageGrabbed += ProcessFrame;
            try
            {
                _capture.Start();
                CaptureOnGoing = true;
            }
            catch (Exception ex)
            {
                System.Windows.Forms.MessageBox.Show(ex.Message);
                CaptureOnGoing = false;
            }
        }
    }
}
