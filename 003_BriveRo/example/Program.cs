// Shows the camera control in a window and saves the Picture of each shot as a PNG file
// into the folder given on the command line (the current folder when none is given).
using System;
using System.Drawing.Imaging;
using System.IO;
using System.Windows.Forms;

namespace BriveRo.Example
{
    static class Program
    {
        [STAThread]
        static void Main(string[] args)
        {
            string folder = args.Length > 0 ? args[0] : Environment.CurrentDirectory;
            var camera = new CameraControl { Dock = DockStyle.Fill };
            var form = new Form { Text = "BriveRo camera", ClientSize = camera.Size };
            form.Controls.Add(camera);
            camera.PhotoTaken += (sender, e) =>
            {
                string file = Path.Combine(folder, "photo-" + DateTime.Now.ToString("yyyyMMdd-HHmmss-fff") + ".png");
                camera.Picture.Save(file, ImageFormat.Png);
                Console.WriteLine("Saved " + file);
            };
            form.FormClosing += (sender, e) => camera.StopCam();
            Application.Run(form);
        }
    }
}
