namespace AlleVia.SMAP.DBAdmin
{
    partial class ctrlUpgradeCmdStep1
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ctrlUpgradeCmdStep1));
            this.gbStep1 = new AlleVia.Common.UserInterfaces.Controls.GroupBoxC();
            this.gbInstructions = new AlleVia.Common.UserInterfaces.Controls.GroupBoxC();
            this.tbInstructions = new AlleVia.Common.UserInterfaces.Controls.TextBoxC();
            this.barInfo = new DevComponents.DotNetBar.Bar();
            this.lblVersion = new DevComponents.DotNetBar.LabelItem();
            this.lblVersionValue = new DevComponents.DotNetBar.LabelItem();
            this.lblContent = new DevComponents.DotNetBar.LabelItem();
            this.lblContentValue = new DevComponents.DotNetBar.LabelItem();
            this.lblNewParts = new DevComponents.DotNetBar.LabelItem();
            this.lblNewPartsValue = new DevComponents.DotNetBar.LabelItem();
            this.lblUpdateParts = new DevComponents.DotNetBar.LabelItem();
            this.lblUpdatePartsValue = new DevComponents.DotNetBar.LabelItem();
            this.lblRemoveParts = new DevComponents.DotNetBar.LabelItem();
            this.lblDeletePartsValue = new DevComponents.DotNetBar.LabelItem();
            this.cbDoNotUpdateGenerated = new AlleVia.Common.UserInterfaces.Controls.CheckBoxC();
            this.rbAddAndUpdate = new AlleVia.Common.UserInterfaces.Controls.RadioButtonC();
            this.rbSynchronize = new AlleVia.Common.UserInterfaces.Controls.RadioButtonC();
            this.rbUpdate = new AlleVia.Common.UserInterfaces.Controls.RadioButtonC();
            this.langRes1 = new AlleVia.Common.LangRes(this.components);
            this.gbStep1.SuspendLayout();
            this.gbInstructions.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.barInfo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.langRes1)).BeginInit();
            this.SuspendLayout();
            // 
            // gbStep1
            // 
            this.gbStep1.BackColor = System.Drawing.Color.Transparent;
            this.gbStep1.Controls.Add(this.gbInstructions);
            this.gbStep1.Controls.Add(this.barInfo);
            this.gbStep1.Controls.Add(this.cbDoNotUpdateGenerated);
            this.gbStep1.Controls.Add(this.rbAddAndUpdate);
            this.gbStep1.Controls.Add(this.rbSynchronize);
            this.gbStep1.Controls.Add(this.rbUpdate);
            this.gbStep1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.gbStep1.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.gbStep1.ForeColor = System.Drawing.Color.Black;
            this.gbStep1.Location = new System.Drawing.Point(0, 0);
            this.langRes1.SetLRSable(this.gbStep1, AlleVia.Common.LRSOption.Default);
            this.gbStep1.Name = "gbStep1";
            this.gbStep1.Size = new System.Drawing.Size(524, 342);
            this.gbStep1.TabIndex = 0;
            this.gbStep1.TabStop = false;
            this.gbStep1.Text = "#Step 1: Update parts selection";
            // 
            // gbInstructions
            // 
            this.gbInstructions.BackColor = System.Drawing.Color.Transparent;
            this.gbInstructions.Controls.Add(this.tbInstructions);
            this.gbInstructions.Dock = System.Windows.Forms.DockStyle.Fill;
            this.gbInstructions.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.gbInstructions.ForeColor = System.Drawing.Color.Black;
            this.gbInstructions.Location = new System.Drawing.Point(3, 185);
            this.langRes1.SetLRSable(this.gbInstructions, AlleVia.Common.LRSOption.Default);
            this.gbInstructions.Name = "gbInstructions";
            this.gbInstructions.Size = new System.Drawing.Size(518, 154);
            this.gbInstructions.TabIndex = 4;
            this.gbInstructions.TabStop = false;
            this.gbInstructions.Text = "#Instructions";
            // 
            // tbInstructions
            // 
            this.tbInstructions.BackColor = System.Drawing.Color.White;
            this.tbInstructions.Border.Class = "TextBoxBorder";
            this.tbInstructions.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.tbInstructions.DisabledBackColor = System.Drawing.Color.White;
            this.tbInstructions.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tbInstructions.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.tbInstructions.ForeColor = System.Drawing.Color.Black;
            this.tbInstructions.Location = new System.Drawing.Point(3, 17);
            this.langRes1.SetLRSable(this.tbInstructions, AlleVia.Common.LRSOption.Custom);
            this.tbInstructions.Multiline = true;
            this.tbInstructions.Name = "tbInstructions";
            this.tbInstructions.PreventEnterBeep = true;
            this.tbInstructions.ReadOnly = true;
            this.tbInstructions.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
            this.tbInstructions.Size = new System.Drawing.Size(512, 134);
            this.tbInstructions.TabIndex = 0;
            this.tbInstructions.TabStop = false;
            // 
            // barInfo
            // 
            this.barInfo.AntiAlias = true;
            this.barInfo.BackColor = System.Drawing.Color.Transparent;
            this.barInfo.Dock = System.Windows.Forms.DockStyle.Top;
            this.barInfo.DockSide = DevComponents.DotNetBar.eDockSide.Document;
            this.barInfo.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.barInfo.IsMaximized = false;
            this.barInfo.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.lblVersion,
            this.lblVersionValue,
            this.lblContent,
            this.lblContentValue,
            this.lblNewParts,
            this.lblNewPartsValue,
            this.lblUpdateParts,
            this.lblUpdatePartsValue,
            this.lblRemoveParts,
            this.lblDeletePartsValue});
            this.barInfo.Location = new System.Drawing.Point(3, 140);
            this.langRes1.SetLRSable(this.barInfo, AlleVia.Common.LRSOption.Default);
            this.barInfo.Margin = new System.Windows.Forms.Padding(2);
            this.barInfo.Name = "barInfo";
            this.barInfo.PaddingBottom = 13;
            this.barInfo.PaddingTop = 13;
            this.barInfo.RoundCorners = false;
            this.barInfo.Size = new System.Drawing.Size(518, 45);
            this.barInfo.Stretch = true;
            this.barInfo.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.barInfo.TabIndex = 7;
            this.barInfo.TabStop = false;
            this.barInfo.Text = "Info";
            // 
            // lblVersion
            // 
            this.lblVersion.Image = ((System.Drawing.Image)(resources.GetObject("lblVersion.Image")));
            this.langRes1.SetLRSable(this.lblVersion, AlleVia.Common.LRSOption.Default);
            this.lblVersion.Name = "lblVersion";
            this.lblVersion.PaddingLeft = 4;
            this.lblVersion.Text = "Version:";
            this.lblVersion.Tooltip = "Standard Parts delivery version";
            // 
            // lblVersionValue
            // 
            this.langRes1.SetLRSable(this.lblVersionValue, AlleVia.Common.LRSOption.None);
            this.lblVersionValue.Name = "lblVersionValue";
            this.lblVersionValue.PaddingLeft = 2;
            this.lblVersionValue.Text = "111";
            // 
            // lblContent
            // 
            this.lblContent.BeginGroup = true;
            this.lblContent.Image = ((System.Drawing.Image)(resources.GetObject("lblContent.Image")));
            this.langRes1.SetLRSable(this.lblContent, AlleVia.Common.LRSOption.Default);
            this.lblContent.Name = "lblContent";
            this.lblContent.PaddingLeft = 4;
            this.lblContent.Text = "Content:";
            this.lblContent.Tooltip = "Number of delivered standard parts";
            // 
            // lblContentValue
            // 
            this.langRes1.SetLRSable(this.lblContentValue, AlleVia.Common.LRSOption.None);
            this.lblContentValue.Name = "lblContentValue";
            this.lblContentValue.PaddingLeft = 2;
            this.lblContentValue.Text = "111";
            // 
            // lblNewParts
            // 
            this.lblNewParts.BeginGroup = true;
            this.lblNewParts.Image = ((System.Drawing.Image)(resources.GetObject("lblNewParts.Image")));
            this.langRes1.SetLRSable(this.lblNewParts, AlleVia.Common.LRSOption.Default);
            this.lblNewParts.Name = "lblNewParts";
            this.lblNewParts.PaddingLeft = 4;
            this.lblNewParts.Text = "New:";
            this.lblNewParts.Tooltip = "Number of new delivered parts out of working database";
            // 
            // lblNewPartsValue
            // 
            this.langRes1.SetLRSable(this.lblNewPartsValue, AlleVia.Common.LRSOption.None);
            this.lblNewPartsValue.Name = "lblNewPartsValue";
            this.lblNewPartsValue.PaddingLeft = 2;
            this.lblNewPartsValue.Text = "111";
            // 
            // lblUpdateParts
            // 
            this.lblUpdateParts.BeginGroup = true;
            this.lblUpdateParts.Image = ((System.Drawing.Image)(resources.GetObject("lblUpdateParts.Image")));
            this.langRes1.SetLRSable(this.lblUpdateParts, AlleVia.Common.LRSOption.Default);
            this.lblUpdateParts.Name = "lblUpdateParts";
            this.lblUpdateParts.PaddingLeft = 4;
            this.lblUpdateParts.Text = "Update:";
            this.lblUpdateParts.Tooltip = "Number of updated parts in working database";
            // 
            // lblUpdatePartsValue
            // 
            this.langRes1.SetLRSable(this.lblUpdatePartsValue, AlleVia.Common.LRSOption.None);
            this.lblUpdatePartsValue.Name = "lblUpdatePartsValue";
            this.lblUpdatePartsValue.PaddingLeft = 2;
            this.lblUpdatePartsValue.Text = "111";
            // 
            // lblRemoveParts
            // 
            this.lblRemoveParts.BeginGroup = true;
            this.lblRemoveParts.Image = ((System.Drawing.Image)(resources.GetObject("lblRemoveParts.Image")));
            this.langRes1.SetLRSable(this.lblRemoveParts, AlleVia.Common.LRSOption.Default);
            this.lblRemoveParts.Name = "lblRemoveParts";
            this.lblRemoveParts.PaddingLeft = 4;
            this.lblRemoveParts.Text = "Delete:";
            this.lblRemoveParts.Tooltip = "Number of deleted parts from working database";
            // 
            // lblDeletePartsValue
            // 
            this.langRes1.SetLRSable(this.lblDeletePartsValue, AlleVia.Common.LRSOption.None);
            this.lblDeletePartsValue.Name = "lblDeletePartsValue";
            this.lblDeletePartsValue.PaddingLeft = 2;
            this.lblDeletePartsValue.Text = "111";
            // 
            // cbDoNotUpdateGenerated
            // 
            this.cbDoNotUpdateGenerated.AutoSize = false;
            this.cbDoNotUpdateGenerated.BackColor = System.Drawing.Color.Transparent;
            this.cbDoNotUpdateGenerated.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.cbDoNotUpdateGenerated.BackgroundStyle.PaddingLeft = 32;
            this.cbDoNotUpdateGenerated.Dock = System.Windows.Forms.DockStyle.Top;
            this.cbDoNotUpdateGenerated.FocusCuesEnabled = false;
            this.cbDoNotUpdateGenerated.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.cbDoNotUpdateGenerated.Location = new System.Drawing.Point(3, 111);
            this.langRes1.SetLRSable(this.cbDoNotUpdateGenerated, AlleVia.Common.LRSOption.Default);
            this.cbDoNotUpdateGenerated.Margin = new System.Windows.Forms.Padding(20, 6, 6, 6);
            this.cbDoNotUpdateGenerated.Name = "cbDoNotUpdateGenerated";
            this.cbDoNotUpdateGenerated.Size = new System.Drawing.Size(518, 29);
            this.cbDoNotUpdateGenerated.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.cbDoNotUpdateGenerated.TabIndex = 3;
            this.cbDoNotUpdateGenerated.TabStop = false;
            this.cbDoNotUpdateGenerated.Text = "#Do not update generated parts (Teamcenter recommended)";
            this.cbDoNotUpdateGenerated.CheckedChanged += new System.EventHandler(this.cbDoNotUpdateGenerated_CheckedChanged);
            // 
            // rbAddAndUpdate
            // 
            this.rbAddAndUpdate.AutoSize = false;
            this.rbAddAndUpdate.BackColor = System.Drawing.Color.Transparent;
            this.rbAddAndUpdate.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.rbAddAndUpdate.BackgroundStyle.PaddingLeft = 12;
            this.rbAddAndUpdate.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton;
            this.rbAddAndUpdate.Dock = System.Windows.Forms.DockStyle.Top;
            this.rbAddAndUpdate.FocusCuesEnabled = false;
            this.rbAddAndUpdate.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.rbAddAndUpdate.Location = new System.Drawing.Point(3, 82);
            this.langRes1.SetLRSable(this.rbAddAndUpdate, AlleVia.Common.LRSOption.Default);
            this.rbAddAndUpdate.Margin = new System.Windows.Forms.Padding(6);
            this.rbAddAndUpdate.Name = "rbAddAndUpdate";
            this.rbAddAndUpdate.Size = new System.Drawing.Size(518, 29);
            this.rbAddAndUpdate.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.rbAddAndUpdate.TabIndex = 2;
            this.rbAddAndUpdate.TabStop = false;
            this.rbAddAndUpdate.Text = "#Add and Update All - updates the existing parts and adds new and retains obsolete";
            this.rbAddAndUpdate.CheckedChanged += new System.EventHandler(this.rbAddAndUpdate_CheckedChanged);
            // 
            // rbSynchronize
            // 
            this.rbSynchronize.AutoSize = false;
            this.rbSynchronize.BackColor = System.Drawing.Color.Transparent;
            this.rbSynchronize.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.rbSynchronize.BackgroundStyle.PaddingLeft = 12;
            this.rbSynchronize.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton;
            this.rbSynchronize.Dock = System.Windows.Forms.DockStyle.Top;
            this.rbSynchronize.FocusCuesEnabled = false;
            this.rbSynchronize.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.rbSynchronize.Location = new System.Drawing.Point(3, 53);
            this.langRes1.SetLRSable(this.rbSynchronize, AlleVia.Common.LRSOption.Default);
            this.rbSynchronize.Margin = new System.Windows.Forms.Padding(6);
            this.rbSynchronize.Name = "rbSynchronize";
            this.rbSynchronize.Size = new System.Drawing.Size(518, 29);
            this.rbSynchronize.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.rbSynchronize.TabIndex = 1;
            this.rbSynchronize.TabStop = false;
            this.rbSynchronize.Text = "#Synchronize - Add new, updates existing and deletes obsolete";
            this.rbSynchronize.CheckedChanged += new System.EventHandler(this.rbSynchronize_CheckedChanged);
            // 
            // rbUpdate
            // 
            this.rbUpdate.AutoSize = false;
            this.rbUpdate.BackColor = System.Drawing.Color.Transparent;
            this.rbUpdate.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.rbUpdate.BackgroundStyle.PaddingLeft = 12;
            this.rbUpdate.BackgroundStyle.PaddingTop = 8;
            this.rbUpdate.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton;
            this.rbUpdate.Checked = true;
            this.rbUpdate.CheckState = System.Windows.Forms.CheckState.Checked;
            this.rbUpdate.CheckValue = "Y";
            this.rbUpdate.Dock = System.Windows.Forms.DockStyle.Top;
            this.rbUpdate.FocusCuesEnabled = false;
            this.rbUpdate.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.rbUpdate.Location = new System.Drawing.Point(3, 17);
            this.langRes1.SetLRSable(this.rbUpdate, AlleVia.Common.LRSOption.Default);
            this.rbUpdate.Margin = new System.Windows.Forms.Padding(6);
            this.rbUpdate.Name = "rbUpdate";
            this.rbUpdate.Size = new System.Drawing.Size(518, 36);
            this.rbUpdate.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.rbUpdate.TabIndex = 0;
            this.rbUpdate.TabStop = false;
            this.rbUpdate.Text = "#Update - only updates the existing parts";
            this.rbUpdate.CheckedChanged += new System.EventHandler(this.rbUpdate_CheckedChanged);
            // 
            // langRes1
            // 
            this.langRes1.ControlClass = "ctrlUpgradeCmdStep1";
            this.langRes1.Namespace = "";
            this.langRes1.Parent = this;
            // 
            // ctrlUpgradeCmdStep1
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.gbStep1);
            this.langRes1.SetLRSable(this, AlleVia.Common.LRSOption.Default);
            this.Name = "ctrlUpgradeCmdStep1";
            this.Size = new System.Drawing.Size(524, 342);
            this.gbStep1.ResumeLayout(false);
            this.gbInstructions.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.barInfo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.langRes1)).EndInit();
            this.ResumeLayout(false);
        }

        private AlleVia.Common.UserInterfaces.Controls.GroupBoxC gbStep1;
        private AlleVia.Common.UserInterfaces.Controls.GroupBoxC gbInstructions;
        private AlleVia.Common.UserInterfaces.Controls.CheckBoxC cbDoNotUpdateGenerated;
        private AlleVia.Common.UserInterfaces.Controls.RadioButtonC rbAddAndUpdate;
        private AlleVia.Common.UserInterfaces.Controls.RadioButtonC rbSynchronize;
        private AlleVia.Common.UserInterfaces.Controls.RadioButtonC rbUpdate;
        private AlleVia.Common.UserInterfaces.Controls.TextBoxC tbInstructions;
        private AlleVia.Common.LangRes langRes1;
        private DevComponents.DotNetBar.Bar barInfo;
        private DevComponents.DotNetBar.LabelItem lblVersion;
        private DevComponents.DotNetBar.LabelItem lblVersionValue;
        private DevComponents.DotNetBar.LabelItem lblContent;
        private DevComponents.DotNetBar.LabelItem lblContentValue;
        private DevComponents.DotNetBar.LabelItem lblNewParts;
        private DevComponents.DotNetBar.LabelItem lblNewPartsValue;
        private DevComponents.DotNetBar.LabelItem lblUpdateParts;
        private DevComponents.DotNetBar.LabelItem lblUpdatePartsValue;
        private DevComponents.DotNetBar.LabelItem lblRemoveParts;
        private DevComponents.DotNetBar.LabelItem lblDeletePartsValue;
    }
}
