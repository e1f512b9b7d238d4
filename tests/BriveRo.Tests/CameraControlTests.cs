/*
 * Tests CameraControl in a shown form, using still pictures as cameras: SetCamera writes a 4x3 PNG
 * for a camera index and puts its path in CAMERA_<index>_IMAGE, and the tests expect the control's
 * feed to show that picture. Private members are reached by reflection: the PictureBoxes by
 * property name, the VideoCapture by its _capture field, and clicks through Control.OnClick.
 * WaitForFeed pumps the message loop, because frames reach the feed only on the UI thread. It
 * tells the colours apart by the pixel at (3,2), away from the black corner at (0,0). One test
 * covers the shutter, the disposal of replaced frames and the release of the capture; the other
 * covers switching to camera one.
 */
using System;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using Emgu.CV;
using Xunit;

namespace BriveRo.Tests
{
    public class CameraControlTests
    {
        // Writes a 4x3 picture of one colour, with a black corner, and names it as camera `index`.
        private static void SetCamera(int index, Color color)
        {
            var bitmap = new Bitmap(4, 3);
            using (var g = Graphics.FromImage(bitmap)) g.Clear(color);
            bitmap.SetPixel(0, 0, Color.Black);
            // A fresh Guid in each file name keeps pictures from different tests or runs from
            // overwriting one another.
            string path = Path.Combine(Path.GetTempPath(), "camera" + index + "-" + Guid.NewGuid() + ".png");
            bitmap.Save(path);
            Environment.SetEnvironmentVariable("CAMERA_" + index + "_IMAGE", path);
        }

        private static PictureBox Box(CameraControl camera, string name) =>
            (PictureBox)typeof(CameraControl).GetProperty(name, BindingFlags.Instance | BindingFlags.NonPublic).GetValue(camera);

        // What a user's click does: the box raises Click.
        private static void Click(PictureBox box) =>
            typeof(Control).GetMethod("OnClick", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(box, new object[] { EventArgs.Empty });

        // Pumps the message loop (each frame is shown on the UI thread) until the feed shows `color`.
        private static Bitmap WaitForFeed(CameraControl camera, Color color)
        {
            var watch = Stopwatch.StartNew();
            while (watch.ElapsedMilliseconds < 5000)
            {
                Application.DoEvents();
                if (Box(camera, "PictureBoxWebcam").Image is Bitmap feed && feed.GetPixel(3, 2).ToArgb() == color.ToArgb())
                    return feed;
                Thread.Sleep(10);
            }
            throw new TimeoutException("The feed never showed " + color.Name);
        }

        private static VideoCapture Capture(CameraControl camera) =>
            (VideoCapture)typeof(CameraControl).GetField("_capture", BindingFlags.Instance | BindingFlags.NonPublic).GetValue(camera);

        private static bool IsDisposed(Image image)
        {
            // Reading Width on a disposed GDI+ image throws ArgumentException. A live image never
            // has a negative width, so the comparison only serves to touch the property.
            try { return image.Width < 0; }
            catch (ArgumentException) { return true; }
        }

        [Fact]
        public void ShutterRaisesPhotoTakenWithACopyOfTheFrame()
        {
            SetCamera(0, Color.Red);
            using (var form = new Form())
            {
                var camera = new CameraControl(0);
                form.Controls.Add(camera);
                form.Show();
                int shots = 0;
                camera.PhotoTaken += (sender, e) => shots++;
                // Before the first frame the shutter has nothing to take.
                Click(Box(camera, "PictureBoxTakePhoto"));
                Assert.Equal(0, shots);
                // Frames come on the capture's thread; the feed is set on the control's own thread.
                int ui = Thread.CurrentThread.ManagedThreadId, offThread = 0;
                Box(camera, "PictureBoxWebcam").Invalidated += (sender, e) => { if (Thread.CurrentThread.ManagedThreadId != ui) offThread++; };
                var feed = WaitForFeed(camera, Color.Red);
                var watch = Stopwatch.StartNew();
                // Waits up to 5 seconds for the next frame to replace the one just seen, so that
                // the replaced frame can be checked for disposal.
                while (Box(camera, "PictureBoxWebcam").Image == feed && watch.ElapsedMilliseconds < 5000)
                    Application.DoEvents();
                Assert.Equal(0, offThread);
                Assert.True(IsDisposed(feed), "The frame replaced in the feed is disposed");
                feed = (Bitmap)Box(camera, "PictureBoxWebcam").Image;
                Image picture = null;
                // This second handler reads Picture while PhotoTaken is raised; the first handler
                // still counts the shots.
                camera.PhotoTaken += (sender, e) => picture = camera.Picture;
                Click(Box(camera, "PictureBoxTakePhoto"));
                var photo = Assert.IsType<Bitmap>(picture);
                // The photo must be a copy and not the feed's bitmap, since the next frame
                // disposes the bitmap it replaces.
                Assert.NotSame(feed, photo);
                Assert.Equal(new Size(4, 3), photo.Size);
                Assert.Equal(Color.Black.ToArgb(), photo.GetPixel(0, 0).ToArgb());
                Assert.Equal(Color.Red.ToArgb(), photo.GetPixel(3, 2).ToArgb());
                var capture = Capture(camera);
                camera.Dispose();
                // Disposing the control releases the native capture, which leaves its pointer at
                // zero.
                Assert.Equal(IntPtr.Zero, capture.Ptr);
            }
        }

        [Fact]
        public void SwapButtonMovesTheFeedToCameraOne()
        {
            SetCamera(0, Color.Red);
            SetCamera(1, Color.Blue);
            using (var form = new Form())
            {
                var camera = new CameraControl(0);
                form.Controls.Add(camera);
                form.Show();
                WaitForFeed(camera, Color.Red);
                var first = Capture(camera);
                Click(Box(camera, "PictureBoxChangeCamera"));
                WaitForFeed(camera, Color.Blue);
                // By the time camera one's picture shows, the capture that was opened for camera
                // zero has been released.
                Assert.Equal(IntPtr.Zero, first.Ptr);
                camera.StopCam();
            }
        }
    }
}
