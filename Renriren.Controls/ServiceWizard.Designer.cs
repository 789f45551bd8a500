using System;
using System.Collections.Generic;
using Microsoft.VisualBasic.CompilerServices;
namespace Renriren.Controls
{
    [DesignerGenerated()]
    public class ServiceWizard : Page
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
            AutoScaleDimensions = new System.Drawing.SizeF(6f, 13f);
            AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            BackColor = System.Drawing.Color.Transparent;
            Name = "ServiceWizard";
            Size = new System.Drawing.Size(452, 327);
            ResumeLayout(false);
        }

        public class CalSensorDetails
        {
            public int Index;
            public CalType Type;
            public float Level;
            public Device.Channel Channel;
            public float ZeroGas;
            public int ZeroADC;
            public float GasThreshold;
            public int ADCThreshold;
            public int ZeroResult;
            public int CalResult = -1;
            public bool CalNow = true;
        }

        public class AddSensorDetails
        {
            public int Index;
            public Device.Harmony.BAYTYPE Type;
            public Device.GasDatabaseComms.GasItem GasChannel1;
            public Device.GasDatabaseComms.GasItem GasChannel2;
            public bool IncludeDefaults;

            public Device.GasDatabaseComms.GasItem get_GasChannel(int idx)
            {
                Device.GasDatabaseComms.GasItem result = default;
                switch (idx)
                {
                    case 1:
                        {
                            result = GasChannel1;
                            break;
                        }

                    case 2:
                        {
                            result = GasChannel2;
                            break;
                        }
                }

                return result;
            }
        }

        public enum OutcomeID
        {
            Started = 0,
            Success = 1,
            Failure = 2,
            Exitted = 3
        }

        public class WizardData
        {
            public CalSensorDetails[] SensorCals = new CalSensorDetails[5];
            public List<AddSensorDetails> SensorAdditions = new List<AddSensorDetails>();
            public List<int> SensorRemoveIndices = new List<int>();
            public Device.Device Config;
            public Device.UserDatabaseComms.ReportInfo ReportInfo;
            public CalDataContainer[] DataContainers = new CalDataContainer[5];
        }

        public enum CalType
        {
            Field,
            Prod
        }

        public event EventHandler BackToScan;

        public event EventHandler WizardComplete;

        private WizardData _Data = new WizardData();
        protected pgServicing ServicePage
        {
            get
            {
                if (ParentWizard is object)
                {
                    return ParentWizard.ServicePage;
                }

                return _ServicePage;
            }
        }

        public WizardData Data
        {
            get
            {
                if (ParentWizard is null)
                {
                    return _Data;
                }

                return ParentWizard.Data;
            }
        }

        protected ServiceWizard ParentWizard;
        private pgServicing _ServicePage;
        private Device.UserDatabaseComms DB;

        public ServiceWizard() : base()
        {
            InitializeComponent();
        }

        public ServiceWizard(pgServicing pg) : base()
        {
            _ServicePage = pg;
            InitializeComponent();
        }

        public ServiceWizard(ServiceWizard wzd)
        {
            ParentWizard = wzd;
            InitializeComponent();
        }

        public virtual pgServicing.ProcessType ProcessType
        {
            get
            {
                if (ParentWizard is object)
                {
                    return ParentWizard.ProcessType;
                }

                return pgServicing.ProcessType.None;
            }
        }

        public virtual string WizardNameID
        {
            get
            {
                if (ParentWizard is object)
                {
                    return ParentWizard.WizardNameID;
                }

                return "";
            }
        }

        protected void GoBackToScan()
        {
            if (this.BackToScan is object)
                this.BackToScan(this, new EventArgs());
        }

        public bool WizardInit()
        {
            if (ParentWizard is object)
                return this.InitPage();
            base.Init();
            DB = new Renriren.Device.UserDatabaseComms(Renriren.Device.AppGlobals.DefaultDBFactory, null);
            DB.AddServiceEvent(Conversions.ToInteger(ProcessType), Conversions.ToInteger(OutcomeID.Started), "", AppGlobalsModule.ActiveDevice);
            Name = AppGlobalsModule.LoadStr(WizardNameID);
            UpdateDevice();
            return this.InitPage();
        }

        public void AbortEvent()
        {
            if (ParentWizard is object)
            {
                ParentWizard.AbortEvent();
                return;
            }
            DB.AddServiceEvent(Conversions.ToInteger(ProcessType), Conversions.ToInteger(OutcomeID.Exitted), "", AppGlobalsModule.ActiveDevice);
        }

        protected virtual bool InitPage() => true;

        private ServiceWizardPage CurrentPage;

        protected virtual bool SetPage(ServiceWizardPage pg)
        {
            if (ParentWizard is object)
                return ParentWizard.SetPage(pg);
            if (CurrentPage is object)
                CurrentPage.Deinit();
            Controls.Clear();
            UpdateDevice();
            pg.Init();
            CurrentPage = pg;
            if (pg.Abort == false)
            {
                pg.Dock = System.Windows.Forms.DockStyle.Fill;
                Controls.Add(pg);
            }
            else
            {
                Abort();
            }

            return !pg.Abort;
        }

        public void AddWizardEvent(bool pass, string data)
        {
            if (ParentWizard is object)
            {
                ParentWizard.AddWizardEvent(pass, data);
            }
            else
            {
                DB.AddServiceEvent(Conversions.ToInteger(ProcessType), Conversions.ToInteger(pass ? OutcomeID.Success : OutcomeID.Failure), data, AppGlobalsModule.ActiveDevice);
            }
        }

        private void Abort()
        {
            Deinit();
            ServicePage.GoHome();
        }

        public override void Deinit()
        {
            if (CurrentPage is object)
            {
                CurrentPage.Deinit();
                CurrentPage = null;
            }
        }

        public void LockHomeButton(bool b)
        {
            if (ParentWizard is object)
            {
                ParentWizard.LockHomeButton(b);
            }
            else
            {
                ServicePage.LockHomeButton(b);
            }
        }

        public void UpdateDevice()
        {
            if (ParentWizard is object)
            {
                ParentWizard.UpdateDevice();
            }
            else
            {
                ServicePage.UpdateDevice();
            }
        }
    }
}
