using System;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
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
            string path = Path.Combine(Path.GetTempPath(), "camera" + index + "-" + Guid.NewGuid() + ".png");
            bitmap.Save(path);
            Environment.SetEnvironmentVariable("CAMERA_" + index + "_IMAGE", path);
        }

        private static PictureBox Box(CameraControl camera, string name) =>
            (PictureBox)typeof(CameraControl).GetProperty(name, BindingFlags.Instance | BindingFlags.NonPublic).GetValue(camera);

        // What a user's click does: the box raises Click.
        private static void Click(PictureBox box) =>
            typeof(Control).GetMethod("OnClick", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(box, new object[] { EventArgs.Empty });

        // Pumps the message loop (the camera's frames come on a WinForms timer) until the feed shows `color`.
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

        [Fact]
        public void ShutterRaisesPhotoTakenWithACopyOfTheFrame()
        {
            SetCamera(0, Color.Red);
            using (var form = new Form())
            {
                var camera = new CameraControl(0);
                form.Controls.Add(camera);
                form.Show();
                var feed = WaitForFeed(camera, Color.Red);
                Image picture = null;
                camera.PhotoTaken += (sender, e) => picture = camera.Picture;
                Click(Box(camera, "PictureBoxTakePhoto"));
                var photo = Assert.IsType<Bitmap>(picture);
                Assert.NotSame(feed, photo);
                Assert.Equal(new Size(4, 3), photo.Size);
                Assert.Equal(Color.Black.ToArgb(), photo.GetPixel(0, 0).ToArgb());
                Assert.Equal(Color.Red.ToArgb(), photo.GetPixel(3, 2).ToArgb());
                camera.StopCam();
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
                Click(Box(camera, "PictureBoxChangeCamera"));
                WaitForFeed(camera, Color.Blue);
                camera.StopCam();
            }
        }
    }
}
