// The control's pictures (My.Resources): blank placeholder PNGs embedded from My/Resources.
using System.Drawing;

namespace BriveRo.My.Resources
{
    internal static class Resources
    {
        internal static Bitmap Shutter => Load("Shutter");

        internal static Bitmap WebCamSwap => Load("WebCamSwap");

        // The stream stays open: a Bitmap made from a stream reads from it for the Bitmap's lifetime.
        private static Bitmap Load(string name)
        {
            return new Bitmap(typeof(Resources).Assembly.GetManifestResourceStream(typeof(Resources).Namespace + "." + name + ".png"));
        }
    }
}
