using System;
using System.Runtime.CompilerServices;
using Microsoft.VisualBasic.CompilerServices;
namespace Renriren.Controls
{
    [DesignerGenerated()]
    public class wzdSerial : ServiceWizard
    {

        // Component overrides dispose to clean up the component list.
        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            try
            {
                if (disposing && components != null)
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
            SuspendLayout();
            // pgSerial
            AutoScaleDimensions = new System.Drawing.SizeF(6f, 13f);
            AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            Name = "pgSerial";
            Size = new System.Drawing.Size(683, 458);
            ResumeLayout(false);
        }

        private swpCommonScan _ScanPage;

        private swpCommonScan ScanPage
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _ScanPage;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            [System.Diagnostics.DebuggerNonUserCode()]
            set
            {
                if (_ScanPage is object)
                {
                    _ScanPage.NextPage -= ScanPage_NextPage;
                }

                _ScanPage = value;
                if (_ScanPage is object)
                {
                    _ScanPage.NextPage += ScanPage_NextPage;
                }
            }
        }

        private swpSerialNumber _SerialPage;

        private swpSerialNumber SerialPage
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _SerialPage;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            [System.Diagnostics.DebuggerNonUserCode()]
            set
            {
                if (_SerialPage is object)
                {
                    _SerialPage.NextPage -= SerialPage_NextPage;
                }

                _SerialPage = value;
                if (_SerialPage is object)
                {
                    _SerialPage.NextPage += SerialPage_NextPage;
                }
            }
        }

        public wzdSerial(pgServicing pg) : base(pg)
        {
            InitializeInstanceFields();
            InitializeComponent();
        }

        public override pgServicing.ProcessType ProcessType
        {
            get
            {
                return pgServicing.ProcessType.SerialNumberChange;
            }
        }

        public override string WizardNameID
        {
            get
            {
                return "ServiceWizard_Serial";
            }
        }

        protected override bool InitPage()
        {
            return SetPage(ScanPage);
        }

        private void ScanPage_NextPage(object sender, EventArgs e)
        {
            SetPage(SerialPage);
        }

        private void SerialPage_NextPage(object sender, EventArgs e)
        {
            ServicePage.GoHome();
        }

        private void InitializeInstanceFields()
        {
            ScanPage = new swpCommonScan(this);
            SerialPage = new swpSerialNumber(this);
        }
    }
}
