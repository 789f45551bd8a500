using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;

namespace Renriren.Controls
{
    [DesignerGenerated()]
    public partial class SidebarBannerButtonProd : SidebarBannerButton
    {  // Control overrides dispose to clean up the component list.
        [DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            try
            {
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
        [DebuggerStepThrough()]
        private void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
        }
    }

    public partial class SidebarBannerButtonProd
    {
        public SidebarBannerButtonProd() : base()
        {
            InitializeComponent();
        }

        private int _InfoCount = 0;
        private Color _InfoColor = AppGlobalsModule.ActiveColourTheme.ErrorText;

        protected override bool SlideOnMouseOver
        {
            get
            {
                return false;
            }
        }

        public int InfoCount
        {
            get
            {
                return _InfoCount;
            }
            set
            {
                _InfoCount = value;
                this.Refresh();
            }
        }

        public Color InfoColor
        {
            get
            {
                return _InfoColor;
            }
            set
            {
                _InfoColor = value;
                this.Refresh();
            }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);

            if (InfoCount == 0)
                return;

            int InfoSize = Convert.ToInt32(Height / 2d);
            int InfoOffset = Convert.ToInt32(InfoSize / 2d);
            int InfoX = Width - Height + InfoOffset;
            int InfoY = InfoOffset;

            using (SolidBrush brush = new SolidBrush(InfoColor))
            {
                Rectangle r = new Rectangle(InfoX, InfoY, InfoSize, InfoSize);
                e.Graphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality;
                e.Graphics.FillEllipse(brush, r);
            }

            string infoText = InfoCount < 10 ? InfoCount.ToString() : "9+";
            e.Graphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit;
            using (StringFormat format = new StringFormat() { Alignment = StringAlignment.Center, LineAlignment = StringAlignment.Center })
            using (SolidBrush brush = new SolidBrush(Color.White))
            {
                e.Graphics.DrawString(infoText, Font, brush, InfoX + InfoOffset + 1, InfoY + InfoOffset + 1, format);
            }
        }
    }
}
