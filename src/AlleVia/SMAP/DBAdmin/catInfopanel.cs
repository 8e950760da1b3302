/*
 * A fixed-size panel pairing two caption labels on the left with two value labels on the right;
 * SetUpDesc fills the captions and SetUpVals fills the values, each pair in one call.
 */
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevComponents.DotNetBar;
using AlleVia.Common.UserInterfaces.Controls;
using System.Windows.Forms.VisualStyles;

namespace AlleVia.SMAP.DBAdmin
{
	public class catInfopanel : ControlC
	{
		System.ComponentModel.IContainer components;

        internal LabelC lblD1;

		internal LabelC lblD2;

		internal LabelC lblV1;

		internal LabelC lblV2;

		public catInfopanel()
		{
			InitializeComponent();
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing)
			{
				if (components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose(disposing);
		}

		[System.Diagnostics.DebuggerStepThrough]
		private void InitializeComponent()
        {
            this.lblD1 = new AlleVia.Common.UserInterfaces.Controls.LabelC();
            this.lblD2 = new AlleVia.Common.UserInterfaces.Controls.LabelC();
            this.lblV1 = new AlleVia.Common.UserInterfaces.Controls.LabelC();
            this.lblV2 = new AlleVia.Common.UserInterfaces.Controls.LabelC();
            ((System.ComponentModel.ISupportInitialize)(this.langRes1)).BeginInit();
            this.SuspendLayout();
            // 
            // langRes1
            // 
            this.langRes1.CallInEndInit = true;
            this.langRes1.ControlClass = "catInfopanel";
            // 
            // lblD1
            // 
            this.lblD1.BackColor = System.Drawing.Color.Transparent;
            // 
            // 
            // 
            this.lblD1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.lblD1.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
            this.lblD1.Location = new System.Drawing.Point(12, 7);
            this.langRes1.SetLRSable(this.lblD1, AlleVia.Common.LRSOption.No);
            this.lblD1.Name = "lblD1";
            this.lblD1.Size = new System.Drawing.Size(57, 16);
            this.lblD1.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005;
            this.lblD1.TabIndex = 0;
            this.lblD1.Text = "Documents";
            // 
            // lblD2
            // 
            this.lblD2.BackColor = System.Drawing.Color.Transparent;
            // 
            // 
            // 
            this.lblD2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.lblD2.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
            this.lblD2.Location = new System.Drawing.Point(12, 31);
            this.langRes1.SetLRSable(this.lblD2, AlleVia.Common.LRSOption.No);
            this.lblD2.Name = "lblD2";
            this.lblD2.Size = new System.Drawing.Size(75, 16);
            this.lblD2.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005;
            this.lblD2.TabIndex = 0;
            this.lblD2.Text = "End Categories";
            // 
            // lblV1
            // 
            this.lblV1.BackColor = System.Drawing.Color.Transparent;
            // 
            // 
            // 
            this.lblV1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.lblV1.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
            this.lblV1.Location = new System.Drawing.Point(139, 7);
            this.langRes1.SetLRSable(this.lblV1, AlleVia.Common.LRSOption.Yes);
            this.lblV1.Name = "lblV1";
            this.lblV1.Size = new System.Drawing.Size(21, 16);
            this.lblV1.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005;
            this.lblV1.TabIndex = 0;
            this.lblV1.Text = "500";
            // 
            // lblV2
            // 
            this.lblV2.BackColor = System.Drawing.Color.Transparent;
            // 
            // 
            // 
            this.lblV2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.lblV2.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
            this.lblV2.Location = new System.Drawing.Point(139, 31);
            this.langRes1.SetLRSable(this.lblV2, AlleVia.Common.LRSOption.Yes);
            this.lblV2.Name = "lblV2";
            this.lblV2.Size = new System.Drawing.Size(33, 16);
            this.lblV2.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005;
            this.lblV2.TabIndex = 0;
            this.lblV2.Text = "10000";
            // 
            // catInfopanel
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(96F, 96F);
            this.BackColor = System.Drawing.Color.Transparent;
            this.Controls.Add(this.lblD1);
            this.Controls.Add(this.lblD2);
            this.Controls.Add(this.lblV1);
            this.Controls.Add(this.lblV2);
            this.langRes1.SetLRSable(this, AlleVia.Common.LRSOption.No);
            this.Name = "catInfopanel";
            this.Size = new System.Drawing.Size(192, 54);
            ((System.ComponentModel.ISupportInitialize)(this.langRes1)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

		public void SetUpDesc(string D1, string D2)
		{
			lblD1.Text = D1;
			lblD2.Text = D2;
		}

		public void SetUpVals(string D1, string D2)
		{
			lblV1.Text = D1;
			lblV2.Text = D2;
		}

		/// <summary>
		/// Returns without calling the base, so no layout pass of the base control runs and the
		/// labels stay at their designer positions.
		/// </summary>
		protected override void OnLayout(LayoutEventArgs levent)
		{
			return;
		}


	}

}
