/*
 * A progress view with a main caption and bar above a secondary caption and bar. All four children
 * are anchored left and right, so they stretch with the control's width, and callers drive them
 * through the internal fields.
 */
using System.Windows.Forms;
using System.ComponentModel;
using AlleVia.Common.UserInterfaces.Controls;
using AlleVia.SMAP.DBAdmin;
using AlleVia.SMAP.Controls;
using MySql.Data.MySqlClient;
using DevComponents.DotNetBar.Controls;




namespace AlleVia.SMAP.DBAdmin
{
    public class progressCTR : UserControl
    {
        private IContainer components;

        internal LabelC lblMain;

        internal LabelC lblSub;

        internal ctrProgressBarFlat prgSub;

        internal ctrProgressBarFlat prgMain;

        public progressCTR()
        {
            InitializeComponent();
            prgMain.Load += prgMain_Load;
        }

        protected void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Both bars start with Minimum, Maximum and Value at zero, so they show no range until one
        /// is set.
        /// </summary>
        [System.Diagnostics.DebuggerStepThrough]
        private void InitializeComponent()
        {
            lblSub = new AlleVia.Common.UserInterfaces.Controls.LabelC();
            lblMain = new AlleVia.Common.UserInterfaces.Controls.LabelC();
            prgMain = new ctrProgressBarFlat();
            prgSub = new ctrProgressBarFlat();
            SuspendLayout();
            // 
            // lblSub
            // 
            lblSub.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            lblSub.AutoSize = false;
            lblSub.BackColor = System.Drawing.Color.Transparent;
            // 
            // 
            // 
            lblSub.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            lblSub.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
            lblSub.Location = new System.Drawing.Point(8, 72);
            lblSub.MinimumSize = new System.Drawing.Size(10, 16);
            lblSub.Name = "lblSub";
            lblSub.Size = new System.Drawing.Size(608, 34);
            lblSub.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005;
            lblSub.TabIndex = 1;
            lblSub.WordWrap = true;
            // 
            // lblMain
            // 
            lblMain.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            lblMain.AutoSize = false;
            lblMain.BackColor = System.Drawing.Color.Transparent;
            // 
            // 
            // 
            lblMain.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            lblMain.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
            lblMain.Location = new System.Drawing.Point(8, 3);
            lblMain.MinimumSize = new System.Drawing.Size(10, 16);
            lblMain.Name = "lblMain";
            lblMain.Size = new System.Drawing.Size(608, 34);
            lblMain.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005;
            lblMain.TabIndex = 0;
            lblMain.WordWrap = true;
            // 
            // prgMain
            // 
            prgMain.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            prgMain.CounterColor = ctrProgressBarFlat.CounterColors.Black;
            prgMain.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
            prgMain.Location = new System.Drawing.Point(8, 40);
            prgMain.Margin = new System.Windows.Forms.Padding(0);
            prgMain.Maximum = 0;
            prgMain.Minimum = 0;
            prgMain.MinimumSize = new System.Drawing.Size(0, 18);
            prgMain.Name = "prgMain";
            prgMain.ProgressColor = ctrProgressBarFlat.ProgressColors.DarkBlue;
            prgMain.ProgressValue = 0;
            prgMain.ShowBorder = false;
            prgMain.ShowBorderOfCounter = false;
            prgMain.ShowCounter = true;
            prgMain.Size = new System.Drawing.Size(608, 18);
            prgMain.TabIndex = 4;
            prgMain.Value = 0;
            // 
            // prgSub
            // 
            prgSub.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            prgSub.CounterColor = ctrProgressBarFlat.CounterColors.Black;
            prgSub.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
            prgSub.Location = new System.Drawing.Point(8, 109);
            prgSub.Margin = new System.Windows.Forms.Padding(0);
            prgSub.Maximum = 0;
            prgSub.Minimum = 0;
            prgSub.MinimumSize = new System.Drawing.Size(0, 18);
            prgSub.Name = "prgSub";
            prgSub.ProgressColor = ctrProgressBarFlat.ProgressColors.DarkBlue;
            prgSub.ProgressValue = 0;
            prgSub.ShowBorder = false;
            prgSub.ShowBorderOfCounter = false;
            prgSub.ShowCounter = true;
            prgSub.Size = new System.Drawing.Size(608, 18);
            prgSub.TabIndex = 3;
            prgSub.Value = 0;
            // 
            // progressCTR
            // 
            Controls.Add(prgMain);
            Controls.Add(prgSub);
            Controls.Add(lblSub);
            Controls.Add(lblMain);
            Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
            Name = "progressCTR";
            Size = new System.Drawing.Size(624, 136);
            ResumeLayout(false);

        }

        private void prgMain_Load(object sender, System.EventArgs e)
        {

        }

    }

}
