using BriveRo.My.Resources;

namespace BriveRo
{
    [Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class CameraControl : System.Windows.Forms.UserControl
    {

        // UserControl overrides dispose to clean up the component list.
        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            try
            {
                if (disposing)
                {
                    StopCam();
                    _capture?.Dispose();
                    _frame?.Dispose();
                }
                if (disposing && components is object)
                {
                    components.Dispose();
                }
            }
            finally
            {
                base.Dispose(disposing);
            }
        }

        // Required by the Windows Form Designer
        private System.ComponentModel.IContainer components;

        // NOTE: The following procedure is required by the Windows Form Designer
        // It can be modified using the Windows Form Designer.  
        // Do not modify it using the code editor.
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            PictureBoxWebcam = new System.Windows.Forms.PictureBox();
            PictureBoxTakePhoto = new System.Windows.Forms.PictureBox();
            PictureBoxChangeCamera = new System.Windows.Forms.PictureBox();
            ((System.ComponentModel.ISupportInitialize)PictureBoxWebcam).BeginInit();
            ((System.ComponentModel.ISupportInitialize)PictureBoxTakePhoto).BeginInit();
            ((System.ComponentModel.ISupportInitialize)PictureBoxChangeCamera).BeginInit();
            SuspendLayout();
            // 
            // PictureBoxWebcam
            // 
            PictureBoxWebcam.BackColor = System.Drawing.Color.Black;
            PictureBoxWebcam.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom;
            PictureBoxWebcam.Dock = System.Windows.Forms.DockStyle.Fill;
            PictureBoxWebcam.Location = new System.Drawing.Point(0, 0);
            PictureBoxWebcam.Name = "PictureBoxWebcam";
            PictureBoxWebcam.Size = new System.Drawing.Size(599, 435);
            PictureBoxWebcam.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom;
            PictureBoxWebcam.TabIndex = 0;
            PictureBoxWebcam.TabStop = false;
            // 
            // PictureBoxTakePhoto
            // 
            PictureBoxTakePhoto.Anchor = System.Windows.Forms.AnchorStyles.Bottom;
            PictureBoxTakePhoto.BackColor = System.Drawing.Color.White;
            PictureBoxTakePhoto.BackgroundImage = Resources.Shutter;
            PictureBoxTakePhoto.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom;
            PictureBoxTakePhoto.Location = new System.Drawing.Point(261, 365);
            PictureBoxTakePhoto.Name = "PictureBoxTakePhoto";
            PictureBoxTakePhoto.Size = new System.Drawing.Size(67, 67);
            PictureBoxTakePhoto.TabIndex = 1;
            PictureBoxTakePhoto.TabStop = false;
            // 
            // PictureBoxChangeCamera
            // 
            PictureBoxChangeCamera.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
            PictureBoxChangeCamera.BackColor = System.Drawing.Color.White;
            PictureBoxChangeCamera.BackgroundImage = Resources.WebCamSwap;
            PictureBoxChangeCamera.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom;
            PictureBoxChangeCamera.Location = new System.Drawing.Point(548, 384);
            PictureBoxChangeCamera.Name = "PictureBoxChangeCamera";
            PictureBoxChangeCamera.Size = new System.Drawing.Size(48, 48);
            PictureBoxChangeCamera.TabIndex = 1;
            PictureBoxChangeCamera.TabStop = false;
            // 
            // CameraControl
            // 
            AutoScaleDimensions = new System.Drawing.SizeF(6.0f, 13.0f);
            AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            Controls.Add(PictureBoxChangeCamera);
            Controls.Add(PictureBoxTakePhoto);
            Controls.Add(PictureBoxWebcam);
            Name = "CameraControl";
            Size = new System.Drawing.Size(599, 435);
            ((System.ComponentModel.ISupportInitialize)PictureBoxWebcam).EndInit();
            ((System.ComponentModel.ISupportInitialize)PictureBoxTakePhoto).EndInit();
            ((System.ComponentModel.ISupportInitialize)PictureBoxChangeCamera).EndInit();
            ResumeLayout(false);
        }

        private System.Windows.Forms.PictureBox _PictureBoxWebcam;

        internal virtual System.Windows.Forms.PictureBox PictureBoxWebcam
        {
            get
            {
                return _PictureBoxWebcam;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                _PictureBoxWebcam = value;
            }
        }

        private System.Windows.Forms.PictureBox _PictureBoxTakePhoto;

        internal virtual System.Windows.Forms.PictureBox PictureBoxTakePhoto
        {
            get
            {
                return _PictureBoxTakePhoto;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                var withEventsField__PictureBoxTakePhoto_Click = new System.EventHandler(PictureBoxTakePhoto_Click);
                if (_PictureBoxTakePhoto is object)
                {
                    _PictureBoxTakePhoto.Click -= withEventsField__PictureBoxTakePhoto_Click;
                }

                _PictureBoxTakePhoto = value;
                if (_PictureBoxTakePhoto is object)
                {
                    _PictureBoxTakePhoto.Click += withEventsField__PictureBoxTakePhoto_Click;
                }
            }
        }

        private System.Windows.Forms.PictureBox _PictureBoxChangeCamera;

        internal virtual System.Windows.Forms.PictureBox PictureBoxChangeCamera
        {
            get
            {
                return _PictureBoxChangeCamera;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                var withEventsField__PictureBoxChangeCamera_Click = new System.EventHandler(PictureBoxChangeCamera_Click);
                if (_PictureBoxChangeCamera is object)
                {
                    _PictureBoxChangeCamera.Click -= withEventsField__PictureBoxChangeCamera_Click;
                }

                _PictureBoxChangeCamera = value;
                if (_PictureBoxChangeCamera is object)
                {
                    _PictureBoxChangeCamera.Click += withEventsField__PictureBoxChangeCamera_Click;
                }
            }
        }
    }
}
