using System;
using System.Runtime.CompilerServices;
using Microsoft.VisualBasic.CompilerServices;
namespace Renriren.Controls
{
    [DesignerGenerated()]
    public class wzdFirmware : ServiceWizard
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
            components = new System.ComponentModel.Container();
            AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
        }

        private swpFirmwareNoDevice _FirmwareOptionsPage;

        private swpFirmwareNoDevice FirmwareOptionsPage
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _FirmwareOptionsPage;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            [System.Diagnostics.DebuggerNonUserCode()]
            set
            {
                if (_FirmwareOptionsPage is object)
                {
                    _FirmwareOptionsPage.NextPage -= NoDevicePage_NextPage;
                }

                _FirmwareOptionsPage = value;
                if (_FirmwareOptionsPage is object)
                {
                    _FirmwareOptionsPage.NextPage += NoDevicePage_NextPage;
                }
            }
        }

        private swpFirmwareRecoveryType _RecoverPage;

        private swpFirmwareRecoveryType RecoverPage
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _RecoverPage;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            [System.Diagnostics.DebuggerNonUserCode()]
            set
            {
                if (_RecoverPage is object)
                {
                    _RecoverPage.NextPage -= RecoverPage_NextPage;
                }

                _RecoverPage = value;
                if (_RecoverPage is object)
                {
                    _RecoverPage.NextPage += RecoverPage_NextPage;
                }
            }
        }

        private swpFirmwareRevcoveryFile _SelectRecoveryPage;

        private swpFirmwareRevcoveryFile SelectRecoveryPage
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _SelectRecoveryPage;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            [System.Diagnostics.DebuggerNonUserCode()]
            set
            {
                if (_SelectRecoveryPage is object)
                {
                    _SelectRecoveryPage.NextPage -= SelectRecoveryPage_NextPage;
                }

                _SelectRecoveryPage = value;
                if (_SelectRecoveryPage is object)
                {
                    _SelectRecoveryPage.NextPage += SelectRecoveryPage_NextPage;
                }
            }
        }

        private swpFirmwareRecoveryPerform _RecoverPerformPage;

        private swpFirmwareRecoveryPerform RecoverPerformPage
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _RecoverPerformPage;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            [System.Diagnostics.DebuggerNonUserCode()]
            set
            {
                if (_RecoverPerformPage is object)
                {
                    _RecoverPerformPage.NextPage -= RecoverPerformPage_NextPage;
                }

                _RecoverPerformPage = value;
                if (_RecoverPerformPage is object)
                {
                    _RecoverPerformPage.NextPage += RecoverPerformPage_NextPage;
                }
            }
        }

        private swpCommonScan _ScanPage;

        protected swpCommonScan ScanPage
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

        private swpFirmwareSelectFile _SelectFirmwarePage;

        private swpFirmwareSelectFile SelectFirmwarePage
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _SelectFirmwarePage;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            [System.Diagnostics.DebuggerNonUserCode()]
            set
            {
                if (_SelectFirmwarePage is object)
                {
                    _SelectFirmwarePage.NextPage -= SelectFirmwarePage_NextPage;
                }

                _SelectFirmwarePage = value;
                if (_SelectFirmwarePage is object)
                {
                    _SelectFirmwarePage.NextPage += SelectFirmwarePage_NextPage;
                }
            }
        }

        private swpFirmwareReprogram _ReprogramPage;

        private swpFirmwareReprogram ReprogramPage
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _ReprogramPage;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            [System.Diagnostics.DebuggerNonUserCode()]
            set
            {
                if (_ReprogramPage is object)
                {
                    _ReprogramPage.NextPage -= ReprogramPage_NextPage;
                }

                _ReprogramPage = value;
                if (_ReprogramPage is object)
                {
                    _ReprogramPage.NextPage += ReprogramPage_NextPage;
                }
            }
        }

        private Device.Reprogrammer Reprogrammer = new Device.Reprogrammer();

        public wzdFirmware(pgServicing pg) : base(pg)
        {
            InitializeInstanceFields();
            InitializeComponent();
            RecoverPage.Reprogrammer = Reprogrammer;
            SelectRecoveryPage.Reprogrammer = Reprogrammer;
            RecoverPerformPage.Reprogrammer = Reprogrammer;
            SelectFirmwarePage.Reprogrammer = Reprogrammer;
            ReprogramPage.Reprogrammer = Reprogrammer;
        }

        public override pgServicing.ProcessType ProcessType
        {
            get
            {
                return pgServicing.ProcessType.FirmwareCheck;
            }
        }

        public override string WizardNameID
        {
            get
            {
                return "ServiceWizard_Firmware";
            }
        }

        protected override bool InitPage()
        {
            return SetPage(FirmwareOptionsPage);
        }

        private void NoDevicePage_NextPage(object sender, EventArgs e)
        {
            if (FirmwareOptionsPage.PageResult)
            {
                SetPage(ScanPage);
            }
            else
            {
                SetPage(RecoverPage);
            }
        }

        protected virtual void ScanPage_NextPage(object sender, EventArgs e)
        {
            SetPage(SelectFirmwarePage);
        }

        private void SelectFirmwarePage_NextPage(object sender, EventArgs e)
        {
            SetPage(ReprogramPage);
        }

        private void ReprogramPage_NextPage(object sender, EventArgs e)
        {
            ServicePage.GoHome();
        }

        private void SelectRecoveryPage_NextPage(object sender, EventArgs e)
        {
            SetPage(RecoverPerformPage);
        }

        private void RecoverPage_NextPage(object sender, EventArgs e)
        {
            SetPage(SelectRecoveryPage);
        }

        private void RecoverPerformPage_NextPage(object sender, EventArgs e)
        {
            ServicePage.GoHome();
        }

        private void InitializeInstanceFields()
        {
            FirmwareOptionsPage = new swpFirmwareNoDevice(this);
            RecoverPage = new swpFirmwareRecoveryType(this);
            SelectRecoveryPage = new swpFirmwareRevcoveryFile(this);
            RecoverPerformPage = new swpFirmwareRecoveryPerform(this);
            ScanPage = new swpCommonScan(this);
            SelectFirmwarePage = new swpFirmwareSelectFile(this);
            ReprogramPage = new swpFirmwareReprogram(this);
        }
    }
}
