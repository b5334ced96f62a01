using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Threading;
using System.Windows.Forms;

namespace POS
{
    [global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public class FrmReportTest : Form
    {
        // Methods
        [DebuggerNonUserCode()]
        public FrmReportTest()
        {
            __ENCAddToList(this);
            this.InitializeComponent();
        }

        [DebuggerNonUserCode()]
        private static void __ENCAddToList(object value)
        {
            List<WeakReference> list = __ENCList;
            Monitor.Enter(list);
            try
            {
                int num;
                int i;
                if (__ENCList.Count == __ENCList.Capacity)
                {
                    num = 0;
                    int num3 = 0;
                    int num2 = __ENCList.Count - 1;
                    for (i = num3; i <= num2; i++)
                    {
                        WeakReference reference1 = __ENCList[i];
                        if (reference1.IsAlive)
                        {
                            if (i != num)
                            {
                                __ENCList[num] = __ENCList[i];
                            }
                            num++;
                        }
                    }
                    __ENCList.RemoveRange(num, __ENCList.Count - num);
                    __ENCList.Capacity = __ENCList.Count;
                }
                __ENCList.Add(new WeakReference(RuntimeHelpers.GetObjectValue(value)));
            }
            finally
            {
                Monitor.Exit(list);
            }
        }

        [DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            try
            {
                if (disposing && (this.components != null))
                {
                    this.components.Dispose();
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
            this.CrystalReportViewer1 = new CrystalDecisions.Windows.Forms.CrystalReportViewer();
            this.CrystalReport11 = new CrystalReport1();
            this.SuspendLayout();
            this.CrystalReportViewer1.ActiveViewIndex = 0;
            this.CrystalReportViewer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.CrystalReportViewer1.Dock = DockStyle.Fill;
            this.CrystalReportViewer1.Location = new Point(0, 0);
            this.CrystalReportViewer1.Name = "CrystalReportViewer1";
            this.CrystalReportViewer1.ReportSource = this.CrystalReport11;
            this.CrystalReportViewer1.Size = new Size(630, 486);
            this.CrystalReportViewer1.TabIndex = 0;
            this.AutoScaleDimensions = new SizeF(6f, 13f);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.ClientSize = new Size(0x318, 0x236);
            this.Controls.Add(this.CrystalReportViewer1);
            this.Name = "Form1";
            this.Text = "Form1";
            this.ResumeLayout(false);
        }


        // Fields
        private IContainer components;
        [AccessedThroughProperty("CrystalReportViewer1")]
        private CrystalDecisions.Windows.Forms.CrystalReportViewer _CrystalReportViewer1;
        [AccessedThroughProperty("CrystalReport11")]
        private CrystalReport1 _CrystalReport11;
        private static List<WeakReference> __ENCList = new List<WeakReference>();

        internal virtual CrystalDecisions.Windows.Forms.CrystalReportViewer CrystalReportViewer1
        {
            [DebuggerNonUserCode()]
            get
            {
                return this._CrystalReportViewer1;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
            set
            {
                this._CrystalReportViewer1 = value;
            }
        }

        internal virtual CrystalReport1 CrystalReport11
        {
            [DebuggerNonUserCode()]
            get
            {
                return this._CrystalReport11;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode()]
            set
            {
                this._CrystalReport11 = value;
            }
        }
    }
}
