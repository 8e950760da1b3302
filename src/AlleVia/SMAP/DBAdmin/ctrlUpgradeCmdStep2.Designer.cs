namespace AlleVia.SMAP.DBAdmin
{
    partial class ctrlUpgradeCmdStep2
    {
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.gbStep2 = new AlleVia.Common.UserInterfaces.Controls.GroupBoxC();
            this.gbInstructions = new AlleVia.Common.UserInterfaces.Controls.GroupBoxC();
            this.tbInstructions = new AlleVia.Common.UserInterfaces.Controls.TextBoxC();
            this.flexProp = new AlleVia.SMAP.Controls.ReportGrid();
            this.PropDict = new AlleVia.SMAP.Document.PropDictReport();
            this.cbOverwriteValuesOfFileProperties = new AlleVia.Common.UserInterfaces.Controls.CheckBoxC();
            this.rbMigrateSelectedFileProperties = new AlleVia.Common.UserInterfaces.Controls.RadioButtonC();
            this.rbMigrateAllFileProperties = new AlleVia.Common.UserInterfaces.Controls.RadioButtonC();
            this.rbDoNotMigrateFileProperties = new AlleVia.Common.UserInterfaces.Controls.RadioButtonC();
            this.langRes1 = new AlleVia.Common.LangRes(this.components);
            this.gbStep2.SuspendLayout();
            this.gbInstructions.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.flexProp)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.langRes1)).BeginInit();
            this.SuspendLayout();
            // 
            // gbStep2
            // 
            this.gbStep2.BackColor = System.Drawing.Color.Transparent;
            this.gbStep2.Controls.Add(this.gbInstructions);
            this.gbStep2.Controls.Add(this.flexProp);
            this.gbStep2.Controls.Add(this.cbOverwriteValuesOfFileProperties);
            this.gbStep2.Controls.Add(this.rbMigrateSelectedFileProperties);
            this.gbStep2.Controls.Add(this.rbMigrateAllFileProperties);
            this.gbStep2.Controls.Add(this.rbDoNotMigrateFileProperties);
            this.gbStep2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.gbStep2.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.gbStep2.ForeColor = System.Drawing.Color.Black;
            this.langRes1.SetLRSable(this.gbStep2, AlleVia.Common.LRSOption.Default);
            this.gbStep2.Name = "gbStep2";
            this.gbStep2.Size = new System.Drawing.Size(524, 342);
            this.gbStep2.TabIndex = 0;
            this.gbStep2.TabStop = false;
            this.gbStep2.Text = "#Step 2: File properties migration";
            // 
            // gbInstructions
            // 
            this.gbInstructions.BackColor = System.Drawing.Color.Transparent;
            this.gbInstructions.Controls.Add(this.tbInstructions);
            this.gbInstructions.Dock = System.Windows.Forms.DockStyle.Fill;
            this.langRes1.SetLRSable(this.gbInstructions, AlleVia.Common.LRSOption.Default);
            this.gbInstructions.Name = "gbInstructions";
            this.gbInstructions.TabIndex = 5;
            this.gbInstructions.TabStop = false;
            this.gbInstructions.Text = "#Instructions";
            // 
            // tbInstructions
            // 
            this.tbInstructions.BackColor = System.Drawing.Color.White;
            this.tbInstructions.Dock = System.Windows.Forms.DockStyle.Fill;
            this.langRes1.SetLRSable(this.tbInstructions, AlleVia.Common.LRSOption.Custom);
            this.tbInstructions.Multiline = true;
            this.tbInstructions.Name = "tbInstructions";
            this.tbInstructions.ReadOnly = true;
            this.tbInstructions.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
            this.tbInstructions.TabIndex = 0;
            this.tbInstructions.TabStop = false;
            // 
            // flexProp
            // 
            this.flexProp.AllowEditing = false;
            this.flexProp.DataSource = this.PropDict;
            this.flexProp.Dock = System.Windows.Forms.DockStyle.Top;
            this.flexProp.ExtendLastCol = true;
            this.flexProp.IDColumnName = "id_prop";
            this.flexProp.HideColumns.AddRange(new string[] { "id_prop", "id_guid", "smap_type" });
            this.langRes1.SetLRSable(this.flexProp, AlleVia.Common.LRSOption.Default);
            this.flexProp.Name = "flexProp";
            this.flexProp.Rows.DefaultSize = 20;
            this.flexProp.Size = new System.Drawing.Size(518, 150);
            this.flexProp.TabIndex = 4;
            // 
            // cbOverwriteValuesOfFileProperties
            // 
            this.cbOverwriteValuesOfFileProperties.BackColor = System.Drawing.Color.Transparent;
            this.cbOverwriteValuesOfFileProperties.Dock = System.Windows.Forms.DockStyle.Top;
            this.langRes1.SetLRSable(this.cbOverwriteValuesOfFileProperties, AlleVia.Common.LRSOption.Default);
            this.cbOverwriteValuesOfFileProperties.Name = "cbOverwriteValuesOfFileProperties";
            this.cbOverwriteValuesOfFileProperties.Size = new System.Drawing.Size(518, 26);
            this.cbOverwriteValuesOfFileProperties.TabIndex = 3;
            this.cbOverwriteValuesOfFileProperties.Text = "#Overwrite values of file properties";
            // 
            // rbMigrateSelectedFileProperties
            // 
            this.rbMigrateSelectedFileProperties.BackColor = System.Drawing.Color.Transparent;
            this.rbMigrateSelectedFileProperties.Dock = System.Windows.Forms.DockStyle.Top;
            this.langRes1.SetLRSable(this.rbMigrateSelectedFileProperties, AlleVia.Common.LRSOption.Default);
            this.rbMigrateSelectedFileProperties.Name = "rbMigrateSelectedFileProperties";
            this.rbMigrateSelectedFileProperties.Size = new System.Drawing.Size(518, 26);
            this.rbMigrateSelectedFileProperties.TabIndex = 2;
            this.rbMigrateSelectedFileProperties.Text = "#Migrate selected file properties";
            this.rbMigrateSelectedFileProperties.CheckedChanged += new System.EventHandler(this.rb_CheckedChanged);
            // 
            // rbMigrateAllFileProperties
            // 
            this.rbMigrateAllFileProperties.BackColor = System.Drawing.Color.Transparent;
            this.rbMigrateAllFileProperties.Dock = System.Windows.Forms.DockStyle.Top;
            this.langRes1.SetLRSable(this.rbMigrateAllFileProperties, AlleVia.Common.LRSOption.Default);
            this.rbMigrateAllFileProperties.Name = "rbMigrateAllFileProperties";
            this.rbMigrateAllFileProperties.Size = new System.Drawing.Size(518, 26);
            this.rbMigrateAllFileProperties.TabIndex = 1;
            this.rbMigrateAllFileProperties.Text = "#Migrate all file properties";
            this.rbMigrateAllFileProperties.CheckedChanged += new System.EventHandler(this.rb_CheckedChanged);
            // 
            // rbDoNotMigrateFileProperties
            // 
            this.rbDoNotMigrateFileProperties.BackColor = System.Drawing.Color.Transparent;
            this.rbDoNotMigrateFileProperties.Checked = true;
            this.rbDoNotMigrateFileProperties.Dock = System.Windows.Forms.DockStyle.Top;
            this.langRes1.SetLRSable(this.rbDoNotMigrateFileProperties, AlleVia.Common.LRSOption.Default);
            this.rbDoNotMigrateFileProperties.Name = "rbDoNotMigrateFileProperties";
            this.rbDoNotMigrateFileProperties.Size = new System.Drawing.Size(518, 30);
            this.rbDoNotMigrateFileProperties.TabIndex = 0;
            this.rbDoNotMigrateFileProperties.Text = "#Do not migrate file properties";
            this.rbDoNotMigrateFileProperties.CheckedChanged += new System.EventHandler(this.rb_CheckedChanged);
            // 
            // langRes1
            // 
            this.langRes1.ControlClass = "ctrlUpgradeCmdStep2";
            this.langRes1.Namespace = "";
            this.langRes1.Parent = this;
            // 
            // ctrlUpgradeCmdStep2
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.gbStep2);
            this.Name = "ctrlUpgradeCmdStep2";
            this.Size = new System.Drawing.Size(524, 342);
            this.gbStep2.ResumeLayout(false);
            this.gbInstructions.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.flexProp)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.langRes1)).EndInit();
            this.ResumeLayout(false);
        }
    }
}
