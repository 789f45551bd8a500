using Microsoft.VisualBasic.CompilerServices;
using System;
using System.ComponentModel;
using System.Collections.Generic;
using System.Diagnostics;
using System.Windows.Forms;
using System.Drawing;
using Renriren.Device;
using Renriren.Controls;

namespace Renriren.Controls
{
[DesignerGenerated()]
public class dlgGasPro : Dialog
{
    private IContainer components;
    internal System.Windows.Forms.PictureBox PictureBox1;
    internal Button btnOK;
    internal Timer tmrGas;

    [DebuggerNonUserCode()]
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

    [DebuggerStepThrough()]
    private void InitializeComponent()
    {
        components = new System.ComponentModel.Container();
        this.PictureBox1 = new System.Windows.Forms.PictureBox();
        this.btnOK = new Renriren.Controls.Button();
        this.tmrGas = new System.Windows.Forms.Timer(this.components);
        this.pnlDialog.SuspendLayout();
        ((System.ComponentModel.ISupportInitialize)this.PictureBox1).BeginInit();
        this.SuspendLayout();
        //
        //pnlDialog
        //
        this.pnlDialog.BackColor = System.Drawing.SystemColors.Window;
        this.pnlDialog.Controls.Add(this.btnOK);
        this.pnlDialog.Controls.Add(this.PictureBox1);
        this.pnlDialog.Size = new System.Drawing.Size(327, 315);
        this.pnlDialog.Controls.SetChildIndex(this.PictureBox1, 0);
        this.pnlDialog.Controls.SetChildIndex(this.btnOK, 0);
        //
        //PictureBox1
        //
        this.PictureBox1.BackColor = System.Drawing.Color.Transparent;
        this.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill;
        this.PictureBox1.Image = global::Renriren.Controls.My_Project.Resources.GasPro_256;
        this.PictureBox1.Location = new System.Drawing.Point(0, 29);
        this.PictureBox1.Name = "PictureBox1";
        this.PictureBox1.Size = new System.Drawing.Size(325, 284);
        this.PictureBox1.TabIndex = 3;
        this.PictureBox1.TabStop = false;
        //
        //btnOK
        //
        this.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Right;
        this.btnOK.AutosizeWidthOnText = false;
        this.btnOK.BackColor = System.Drawing.Color.Transparent;
        this.btnOK.DialogResult = System.Windows.Forms.DialogResult.None;
        this.btnOK.Font = new System.Drawing.Font("Segoe UI", 10.0F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, ((byte)(0)));
        this.btnOK.Identifier = "";
        this.btnOK.Image = null;
        this.btnOK.Location = new System.Drawing.Point(220, 272);
        this.btnOK.Margin = new System.Windows.Forms.Padding(3, 3, 15, 3);
        this.btnOK.MenuStyle = false;
        this.btnOK.MinimumAutosizeWidth = 20;
        this.btnOK.Name = "btnOK";
        this.btnOK.PadAutosizeWidth = 5;
        this.btnOK.Prefix = null;
        this.btnOK.Selected = false;
        this.btnOK.Size = new System.Drawing.Size(90, 30);
        this.btnOK.Suffix = null;
        this.btnOK.TabIndex = 4;
        this.btnOK.Text = "Apply Gas";
        this.btnOK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
        this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
        //
        //tmrGas
        //
        this.tmrGas.Interval = 1000;
        this.tmrGas.Tick += new System.EventHandler(tmrGas_Tick);
        //
        //dlgGasPro
        //
        this.AcceptButton = this.btnClose;
        this.AutoScaleDimensions = new System.Drawing.SizeF(6.0F, 13.0F);
        this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
        this.CancelButton = this.btnClose;
        this.ClientSize = new System.Drawing.Size(327, 315);
        this.Font = new System.Drawing.Font("Segoe UI", 12.0F, System.Drawing.GraphicsUnit.Pixel);
        this.HideCloseButton = false;
        this.Identifier = "About";
        this.Image = null;
        this.Name = "dlgGasPro";
        this.Text = "Gas Pro";
        this.pnlDialog.ResumeLayout(false);
        ((System.ComponentModel.ISupportInitialize)this.PictureBox1).EndInit();
        this.ResumeLayout(false);
    }

    List<int> Stabilise = new List<int>();
    List<int> Start = new List<int>();
    private bool bRising;



    public dlgGasPro(GasPro dev) : base()
    {
        InitializeComponent();
        GasPro = dev;
        tmrGas.Enabled = true;
        bRising = false;
        Start.Clear();
        Start.Add(45);
        Start.Add(60);
        Start.Add(45);
        Start.Add(45);
        Start.Add(30);
        Stabilise.Clear();
        Stabilise.Add(0);
        Stabilise.Add(0);
        Stabilise.Add(0);
        Stabilise.Add(0);
        Stabilise.Add(0);
    }


    private void btnOK_Click(object sender, System.EventArgs e)
    {
        bRising = !bRising;
    }

    public GasPro GasPro;

    private void tmrGas_Tick(object sender, EventArgs e)
    {
        var rd = new System.Random();

        for (int i = 0; i <= 4; i++)
        {
            float disp = i == 4 ? 20.9f : 0;
            float target = GasPro.Channels[i].Alarm1Level;
            float val = target - disp;
            if ((bRising && Stabilise[i] >= 0) | (!bRising && Stabilise[i] <= Start[i]))
            {
                if (bRising)
                    Stabilise[i] -= 1;
                else
                    Stabilise[i] += 1;

                int steps = Start[i] - Stabilise[i];
                if (steps <= 10)
                {
                    int count = 0;
                    for (int s = 0; s <= steps; s++)
                        count += s;
                    GasPro.Operational.set_Value(i + 1, disp + val / 5f / 55f * count);
                }
                else if (Stabilise[i] < 10)
                {
                    GasPro.Operational.set_Value(i + 1, Convert.ToSingle(target - 0.05 * val * (Stabilise[i] / 10d)));
                }
                else
                {
                    float exceed = (float)(target - 0.05 * val - (disp + val / 5f));
                    int current = Stabilise[i] - 10;
                    int total = Start[i] - 20;
                    GasPro.Operational.set_Value(i + 1, disp + val / 5f + exceed / total * (total - current));
                }
            }
            GasPro.Operational.set_Value(i + 1, GasPro.Operational.get_Value(i + 1) + Convert.ToSingle((rd.NextDouble() - 0.5) * (val / 50f)));
        }
    }
}
}
