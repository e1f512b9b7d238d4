/*
 * Declares the types behind My.Application and My.Computer. Neither adds members, so all of their
 * behaviour comes from the Visual Basic base classes.
 */
using System.ComponentModel.Design;
using System.Runtime.CompilerServices;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Microsoft.VisualBasic.MyServices.Internal;

namespace BriveRo
{
    namespace My
    {
        // My.Application and My.Computer, which My/MyProject.cs creates on first use.
        internal class MyApplication : Microsoft.VisualBasic.ApplicationServices.ApplicationBase
        {
        }

        /// <summary>
        /// MyProject hands this out lazily through a ThreadSafeObjectProvider.
        /// </summary>
        internal class MyComputer : Microsoft.VisualBasic.Devices.Computer
        {
        }
    }
}
