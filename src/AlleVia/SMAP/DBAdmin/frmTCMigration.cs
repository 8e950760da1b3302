/*
 * A dialog that shows the folders under the standard folder as a checkbox tree and collects the
 * ones the user ticks. On load it builds the tree recursively and leaves out the preview,
 * navigation and Parent_Parts folders. Each tick is pushed down to every descendant, and an untick
 * also clears checked ancestors. OK is enabled only while at least one node is checked. Whenever
 * the form closes, the checked paths are copied into Folders4Migration, so the caller reads that
 * property after the dialog returns.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Windows.Forms;

namespace AlleVia.SMAP.DBAdmin
{
	/// <summary>
	/// Summary description for frmTCMigration.
	/// </summary>
	public class frmTCMigration : AlleVia.Common.UserInterfaces.Controls.FormC, AlleVia.SMAP.Base.Controls.IHelpProvider	{
		private System.ComponentModel.IContainer components;
		private AlleVia.Common.UserInterfaces.Controls.ButtonC btnOK;
		private AlleVia.Common.UserInterfaces.Controls.ButtonC btnCancel;
		private AlleVia.Common.UserInterfaces.Controls.GroupBoxC grbInfo;
		private AlleVia.Common.UserInterfaces.Controls.LabelC lblDescription;
		private AlleVia.Common.UserInterfaces.Controls.CheckBoxC chbLog;
		private System.Windows.Forms.TreeView tvwFolders;
		private AlleVia.Common.UserInterfaces.Controls.LabelC lblFolders;
		private AlleVia.Common.UserInterfaces.Controls.AbsolutePanelC pnlMain;
		private AlleVia.Common.UserInterfaces.Controls.ToolStripMenuItemC toolStripMenuItemC1;
		internal AlleVia.Common.UserInterfaces.Controls.RibbonMainC RibbonMainC1;
		private AlleVia.Common.UserInterfaces.Controls.ToolStripMenuItemC btnHelp;
		private AlleVia.Common.LangRes langRes1;
		/// <summary>
		/// Replaced on every close by FillFolders, with each checked folder path stored as both key
		/// and value.
		/// </summary>
		private System.Collections.Hashtable xFolders4Migration = new System.Collections.Hashtable();
		/// <summary>
		/// These excluded paths are built once, from StandardFolder as it is when the form is
		/// constructed.
		/// </summary>
		private string _PreviewsSubfolder = AlleVia.SMAP.Base.FileServer.BuildPath (AlleVia.SMAP.Base.Settings.StandardFolder, "Previews");
		private string _Previews2Subfolder = AlleVia.SMAP.Base.FileServer.BuildPath (AlleVia.SMAP.Base.Settings.StandardFolder, "Previews2");
		private string _VisNavSubfolder = AlleVia.SMAP.Base.FileServer.BuildPath (AlleVia.SMAP.Base.Settings.StandardFolder, "Navigation");
		/// <summary>
		/// Cleared while DistributeCheck sets Checked on other nodes, so the AfterCheck events
		/// those changes raise do not start another round of propagation.
		/// </summary>
		private bool bCheckCheck = true;

		/// <summary>
		/// Default constructor
		/// </summary>
		public frmTCMigration (bool bAllowLog = false)			
		{
			//
			// Required for Windows Form Designer support
			//

			InitializeComponent();

			
			// These lines override the designer default of Checked = true, so the log option is
			// unticked and locked unless bAllowLog is passed.
			this.chbLog.Enabled = bAllowLog;
			this.chbLog.Checked = bAllowLog;
			
			this.Load += new System.EventHandler(this.frmTCMigration_Load);
			this.FormClosing +=new FormClosingEventHandler(frmTCMigration_FormClosing);
			this.tvwFolders.AfterCheck +=new TreeViewEventHandler(tvwFolders_AfterCheck);

			// The help wiring needs runtime settings, so it runs only outside the designer.
			if (!DesignMode)
			{
				AlleVia.Common.UserInterfaces.Controls.HelpSettings iSettings = AlleVia.SMAP.Base.Settings.CreateHelpSettings ("DBAdmin", helpProvider1.GetHelpKeyword(this));
				this.Initialize(AlleVia.SMAP.Base.LocalLRS.CreateILRSx(), AlleVia.SMAP.Base.BaseSettings.SettingsManagerRoaming, iSettings);
				
				this.btnHelp.Image = AlleVia.SMAP.Base.Resources._16_Help.ToBitmap ();
				this.btnHelp.Click += delegate (object sender, EventArgs e) { Help.ShowHelp(this, this.HelpNamespace, this.HelpKeyword); };
			}
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		[System.Diagnostics.DebuggerNonUserCode]
		protected override void Dispose( bool disposing )
		{
			// The finally block makes sure base.Dispose runs even if disposing the components
			// throws.
			try
			{
				if(disposing)
				{
					if (components != null)
					{
						components.Dispose();
					}
				}
			}
			finally
			{
				base.Dispose (disposing);
			}
		}

		#region Windows Form Designer generated code

		[System.Diagnostics.DebuggerStepThrough]
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmTCMigration));
			this.btnOK = new AlleVia.Common.UserInterfaces.Controls.ButtonC();
			this.btnCancel = new AlleVia.Common.UserInterfaces.Controls.ButtonC();
			this.grbInfo = new AlleVia.Common.UserInterfaces.Controls.GroupBoxC();
			this.lblDescription = new AlleVia.Common.UserInterfaces.Controls.LabelC();
			this.chbLog = new AlleVia.Common.UserInterfaces.Controls.CheckBoxC();
			this.tvwFolders = new System.Windows.Forms.TreeView();
			this.lblFolders = new AlleVia.Common.UserInterfaces.Controls.LabelC();
			this.pnlMain = new AlleVia.Common.UserInterfaces.Controls.AbsolutePanelC();
			this.toolStripMenuItemC1 = new AlleVia.Common.UserInterfaces.Controls.ToolStripMenuItemC();
			this.RibbonMainC1 = new AlleVia.Common.UserInterfaces.Controls.RibbonMainC();
			this.btnHelp = new AlleVia.Common.UserInterfaces.Controls.ToolStripMenuItemC();
			this.langRes1 = new AlleVia.Common.LangRes(this.components);
			this.grbInfo.SuspendLayout();
			this.pnlMain.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.langRes1)).BeginInit();
			this.SuspendLayout();
			// 
			// vlValidator
			// 
			this.langRes1.SetLRSable(this.vlValidator, AlleVia.Common.LRSOption.LRSable);
			// 
			// btnOK
			// 
			this.btnOK.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton;
			this.btnOK.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.btnOK.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground;
			this.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK;
			this.btnOK.Enabled = false;
			this.btnOK.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
			this.btnOK.Location = new System.Drawing.Point(196, 250);
			this.langRes1.SetLRSable(this.btnOK, AlleVia.Common.LRSOption.LRSable);
			this.btnOK.Name = "btnOK";
			this.btnOK.Size = new System.Drawing.Size(128, 28);
			this.btnOK.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
			this.btnOK.TabIndex = 4;
			this.btnOK.Text = "Ok";
			// 
			// btnCancel
			// 
			this.btnCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton;
			this.btnCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.btnCancel.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground;
			this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.btnCancel.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
			this.btnCancel.Location = new System.Drawing.Point(330, 250);
			this.langRes1.SetLRSable(this.btnCancel, AlleVia.Common.LRSOption.LRSable);
			this.btnCancel.Name = "btnCancel";
			this.btnCancel.Size = new System.Drawing.Size(128, 28);
			this.btnCancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
			this.btnCancel.TabIndex = 5;
			this.btnCancel.Text = "Cancel";
			// 
			// grbInfo
			// 
			this.grbInfo.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right)));
			this.grbInfo.BackColor = System.Drawing.Color.Transparent;
			this.grbInfo.Controls.Add(this.lblDescription);
			this.grbInfo.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
			this.grbInfo.ForeColor = System.Drawing.Color.Black;
			this.grbInfo.Location = new System.Drawing.Point(11, 160);
			this.langRes1.SetLRSable(this.grbInfo, AlleVia.Common.LRSOption.LRSable);
			this.grbInfo.Name = "grbInfo";
			this.grbInfo.Size = new System.Drawing.Size(447, 75);
			this.grbInfo.TabIndex = 3;
			this.grbInfo.TabStop = false;
			this.grbInfo.Text = "#Instructions";
			// 
			// lblDescription
			// 
			this.lblDescription.AutoSize = false;
			this.lblDescription.BackColor = System.Drawing.Color.Transparent;
			this.lblDescription.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.lblDescription.Dock = System.Windows.Forms.DockStyle.Fill;
			this.lblDescription.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
			this.lblDescription.Location = new System.Drawing.Point(3, 17);
			this.langRes1.SetLRSable(this.lblDescription, AlleVia.Common.LRSOption.LRSable);
			this.lblDescription.Name = "lblDescription";
			this.lblDescription.Size = new System.Drawing.Size(441, 55);
			this.lblDescription.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
			this.lblDescription.TabIndex = 0;
			this.lblDescription.Text = "#Choose the method for where the standard part data is stored.  If you want to add your own custom parts, see the \"Add User Parts\" command.";
			this.lblDescription.TextLineAlignment = System.Drawing.StringAlignment.Near;
			this.lblDescription.WordWrap = true;
			// 
			// chbLog
			// 
			this.chbLog.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
			this.chbLog.BackColor = System.Drawing.Color.Transparent;
			this.chbLog.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.chbLog.Checked = true;
			this.chbLog.CheckState = System.Windows.Forms.CheckState.Checked;
			this.chbLog.CheckValue = "Y";
			this.chbLog.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
			this.chbLog.Location = new System.Drawing.Point(11, 136);
			this.langRes1.SetLRSable(this.chbLog, AlleVia.Common.LRSOption.LRSable);
			this.chbLog.Name = "chbLog";
			this.chbLog.Size = new System.Drawing.Size(72, 16);
			this.chbLog.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
			this.chbLog.TabIndex = 2;
			this.chbLog.Text = "Create log";
			// 
			// tvwFolders
			// 
			this.tvwFolders.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
				| System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right)));
			this.tvwFolders.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this.tvwFolders.CheckBoxes = true;
			this.tvwFolders.Location = new System.Drawing.Point(11, 28);
			this.langRes1.SetLRSable(this.tvwFolders, AlleVia.Common.LRSOption.LRSable);
			this.tvwFolders.Name = "tvwFolders";
			this.tvwFolders.Size = new System.Drawing.Size(447, 93);
			this.tvwFolders.TabIndex = 1;
			// 
			// lblFolders
			// 
			this.lblFolders.BackColor = System.Drawing.Color.Transparent;
			this.lblFolders.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.lblFolders.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
			this.lblFolders.Location = new System.Drawing.Point(15, 10);
			this.langRes1.SetLRSable(this.lblFolders, AlleVia.Common.LRSOption.LRSable);
			this.lblFolders.Name = "lblFolders";
			this.lblFolders.Size = new System.Drawing.Size(129, 16);
			this.lblFolders.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
			this.lblFolders.TabIndex = 0;
			this.lblFolders.Text = "#Select folders to migrate";
			// 
			// pnlMain
			// 
			this.pnlMain.CanvasColor = System.Drawing.SystemColors.Control;
			this.pnlMain.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
			this.pnlMain.Controls.Add(this.btnOK);
			this.pnlMain.Controls.Add(this.btnCancel);
			this.pnlMain.Controls.Add(this.lblFolders);
			this.pnlMain.Controls.Add(this.grbInfo);
			this.pnlMain.Controls.Add(this.tvwFolders);
			this.pnlMain.Controls.Add(this.chbLog);
			this.pnlMain.DisabledBackColor = System.Drawing.Color.Empty;
			this.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill;
			this.pnlMain.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
			this.pnlMain.Location = new System.Drawing.Point(5, 29);
			this.langRes1.SetLRSable(this.pnlMain, AlleVia.Common.LRSOption.NotLRSable);
			this.pnlMain.Name = "pnlMain";
			this.pnlMain.Size = new System.Drawing.Size(469, 286);
			this.pnlMain.Style.Alignment = System.Drawing.StringAlignment.Center;
			this.pnlMain.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground;
			this.pnlMain.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine;
			this.pnlMain.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder;
			this.pnlMain.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText;
			this.pnlMain.Style.GradientAngle = 90;
			this.pnlMain.TabIndex = 0;
			this.pnlMain.Text = "absolutePanelC1";
			// 
			// toolStripMenuItemC1
			// 
			this.toolStripMenuItemC1.AutoExpandOnClick = true;
			this.toolStripMenuItemC1.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
			this.toolStripMenuItemC1.ImageFixedSize = new System.Drawing.Size(16, 16);
			this.toolStripMenuItemC1.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far;
			this.langRes1.SetLRSable(this.toolStripMenuItemC1, AlleVia.Common.LRSOption.LRSable);
			this.toolStripMenuItemC1.Name = "toolStripMenuItemC1";
			this.toolStripMenuItemC1.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.F1);
			this.toolStripMenuItemC1.Tooltip = "Open the help file";
			this.toolStripMenuItemC1.ToolTipText = "Open the help file";
			// 
			// RibbonMainC1
			// 
			this.RibbonMainC1.AutoExpand = false;
			this.RibbonMainC1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))));
			this.RibbonMainC1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.RibbonMainC1.CanCustomize = false;
			this.RibbonMainC1.CaptionHeight = 26;
			this.RibbonMainC1.CaptionVisible = true;
			this.RibbonMainC1.Dock = System.Windows.Forms.DockStyle.Top;
			this.RibbonMainC1.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
			this.RibbonMainC1.ForeColor = System.Drawing.Color.Black;
			this.RibbonMainC1.KeyTipsFont = new System.Drawing.Font("Tahoma", 7F);
			this.RibbonMainC1.Location = new System.Drawing.Point(5, 1);
			this.langRes1.SetLRSable(this.RibbonMainC1, AlleVia.Common.LRSOption.NotLRSable);
			this.RibbonMainC1.Name = "RibbonMainC1";
			this.RibbonMainC1.QuickToolbarItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
			this.btnHelp});
			this.RibbonMainC1.Size = new System.Drawing.Size(469, 28);
			this.RibbonMainC1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
			this.RibbonMainC1.SystemText.MaximizeRibbonText = "&Maximize the Ribbon";
			this.RibbonMainC1.SystemText.MinimizeRibbonText = "Mi&nimize the Ribbon";
			this.RibbonMainC1.SystemText.QatAddItemText = "&Add to Quick Access Toolbar";
			this.RibbonMainC1.SystemText.QatCustomizeMenuLabel = "<b>Customize Quick Access Toolbar</b>";
			this.RibbonMainC1.SystemText.QatCustomizeText = "&Customize Quick Access Toolbar...";
			this.RibbonMainC1.SystemText.QatDialogAddButton = "&Add >>";
			this.RibbonMainC1.SystemText.QatDialogCancelButton = "Cancel";
			this.RibbonMainC1.SystemText.QatDialogCaption = "Customize Quick Access Toolbar";
			this.RibbonMainC1.SystemText.QatDialogCategoriesLabel = "&Choose commands from:";
			this.RibbonMainC1.SystemText.QatDialogOkButton = "OK";
			this.RibbonMainC1.SystemText.QatDialogPlacementCheckbox = "&Place Quick Access Toolbar below the Ribbon";
			this.RibbonMainC1.SystemText.QatDialogRemoveButton = "&Remove";
			this.RibbonMainC1.SystemText.QatPlaceAboveRibbonText = "&Place Quick Access Toolbar above the Ribbon";
			this.RibbonMainC1.SystemText.QatPlaceBelowRibbonText = "&Place Quick Access Toolbar below the Ribbon";
			this.RibbonMainC1.SystemText.QatRemoveItemText = "&Remove from Quick Access Toolbar";
			this.RibbonMainC1.TabGroupHeight = 0;
			this.RibbonMainC1.TabIndex = 1;
			this.RibbonMainC1.Text = "@ribbonMainC1";
			// 
			// btnHelp
			// 
			this.btnHelp.AutoExpandOnClick = true;
			this.btnHelp.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
			this.btnHelp.ImageFixedSize = new System.Drawing.Size(16, 16);
			this.btnHelp.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far;
			this.langRes1.SetLRSable(this.btnHelp, AlleVia.Common.LRSOption.LRSable);
			this.btnHelp.Name = "btnHelp";
			this.btnHelp.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.F1);
			this.btnHelp.Tooltip = "Open the help file";
			this.btnHelp.ToolTipText = "Open the help file";
			// 
			// langRes1
			// 
			this.langRes1.ControlClass = "frmTCMigration";
			this.langRes1.Namespace = "";
			this.langRes1.Parent = this;
			// 
			// frmTCMigration
			// 
			this.HelpKeyword = "Database_Migrate_to_Teamcenter.htm";
			this.AutoScaleDimensions = new System.Drawing.SizeF(96F, 96F);
			this.ClientSize = new System.Drawing.Size(479, 320);
			this.Controls.Add(this.pnlMain);
			this.Controls.Add(this.RibbonMainC1);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow;
			this.FormType = AlleVia.Common.UserInterfaces.Controls.FormC.eFormType.Dialog;
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.langRes1.SetLRSable(this, AlleVia.Common.LRSOption.LRSable);
			this.MinimumSize = new System.Drawing.Size(434, 320);
			this.Name = "frmTCMigration";
			this.ShowIcon = false;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Text = "Migration to Teamcenter";
			this.grbInfo.ResumeLayout(false);
			this.pnlMain.ResumeLayout(false);
			this.pnlMain.PerformLayout();
			((System.ComponentModel.ISupportInitialize)(this.langRes1)).EndInit();
			this.ResumeLayout(false);
		}

		#endregion

		#region Properties

		public System.Collections.Hashtable Folders4Migration
		{
			get {return xFolders4Migration;}
		}

		public bool Log
		{
			get {return this.chbLog.Checked;}
		}

		public HelpProvider HelpProvider
		{
			get{return helpProvider1;}
		}

		#endregion Properties

		#region Private Methods

		private void Init()
		{
			//Get standard folders
			CreateTree();
		}

		private void CreateTree ()
		{
			string strFolder = AlleVia.SMAP.Base.Settings.StandardFolder;
			// The root node shows and stores the full standard folder path; every node's Tag holds
			// its full path for GetSubFolders and FillNodeNodes.
			TreeNode tree0 = this.tvwFolders.Nodes.Add(strFolder);
			
			tree0.Tag = strFolder;
			GetSubFolders(tree0);
			this.tvwFolders.ExpandAll ();
		}
		
		private void GetSubFolders (TreeNode node)
		{
			string[] xFolders = AlleVia.SMAP.Base.FileServer.GetDirectories(node.Tag.ToString());

			foreach (string strFolder in xFolders)
			{
				if (IsSupportedFolder (strFolder))
				{
					string strParentFolder = AlleVia.SMAP.Base.FileServer.GetParentFolderName (strFolder);
					// The label drops the parent path and one separator character; for a parent
					// path 6 characters long, the label starts at index 7.
					TreeNode tree0 = new TreeNode (strFolder.Substring (strParentFolder.Length + 1));
        			
					tree0.Tag = strFolder;
					node.Nodes.Add(tree0);

					// Recursion happens only for supported folders, so nothing below an excluded
					// folder appears in the tree.
					GetSubFolders(tree0);
				}
			}
		}

		private bool IsSupportedFolder (string folder)
		{
			// The three path checks ignore case, but the Parent_Parts check below is
			// case-sensitive and matches anywhere in the path.
			if (folder.ToLower () == this._PreviewsSubfolder.ToLower ())
			{
				return false;
			}
			
			
			if (folder.ToLower () == this._Previews2Subfolder.ToLower ())
			{
				return false;
			}
			

			if (folder.ToLower () == this._VisNavSubfolder.ToLower ())
			{
				return false;
			}
			
			if (folder.Contains ("Parent_Parts"))
			{	
				return false;
			}

			return true;
		}

		private void DistributeCheck (TreeNode node)
		{	
			this.bCheckCheck = false;
			DistributeCheck2Subnodes (node);
			// Descendants are set first. Then the ancestors are adjusted, and finally OK is
			// re-evaluated against the final tree state.
			DistributeCheck2Parentnodes(node);
			SetOKEnabled ();
			this.bCheckCheck = true;
		}

		private void DistributeCheck2Subnodes (TreeNode node)
		{
			foreach (TreeNode _node in node.Nodes)
			{
				_node.Checked = node.Checked;
				DistributeCheck2Subnodes(_node);
			}
		}

		private void DistributeCheck2Parentnodes (TreeNode node)
		{
			TreeNode _node = node.Parent;
			if (_node != null)
			{
				// Checking a child leaves its parent as it is, while unchecking a child clears a
				// checked parent. The walk carries on to the root either way.
				if (_node.Checked)
				{
					_node.Checked = node.Checked;
				}
				DistributeCheck2Parentnodes(_node);
			}
		}

		private void SetOKEnabled ()
		{
			Boolean bEnabled = false;
			TreeNode treeRoot = this.tvwFolders.Nodes[0];
			
			CheckNodeCheck (treeRoot, ref bEnabled);
			this.btnOK.Enabled = bEnabled;
		}

		private void CheckNodeCheck (TreeNode node, ref Boolean bEnabled)
		{
			// Once a checked node is found, the flag stays true and no further children are
			// visited.
			bEnabled = (bEnabled || node.Checked);
			if (!bEnabled)
			{
				foreach (TreeNode _node in node.Nodes)
				{
					CheckNodeCheck (_node, ref bEnabled);
				}
			}
		}

		private void FillFolders()
		{
			xFolders4Migration = new System.Collections.Hashtable ();
			FillNodeNodes (this.tvwFolders.Nodes[0]);
		}

		private void FillNodeNodes (TreeNode node)
		{
			if (node.Checked)
			{
				// Tree paths are distinct, so Hashtable.Add does not meet a duplicate key here.
				xFolders4Migration.Add(node.Tag.ToString (), node.Tag.ToString ());
			}
			foreach (TreeNode _node in node.Nodes)
			{
				FillNodeNodes(_node);
			}
		}
		#endregion Private Methods

		#region Events

		private void frmTCMigration_FormClosing(object sender, FormClosingEventArgs e)
		{
			// This runs on every close, including Cancel, so Folders4Migration reflects the ticks
			// at the moment the dialog closes.
			FillFolders();
		}

		private void frmTCMigration_Load(object sender, EventArgs e)
		{
			Init();
		}

		private void tvwFolders_AfterCheck(object sender, TreeViewEventArgs e)
		{
			if (this.bCheckCheck)
				DistributeCheck (e.Node);
		}

		#endregion Events

		#region ILRSable Members
		/// <summary>
		/// The Lrs argument is not used. Localisation is re-run through langRes1 by setting
		/// CallInEndInit and calling EndInit.
		/// </summary>
		public override void Localize (AlleVia.Common.ILRS Lrs)
		{
			this.langRes1.CallInEndInit=true;
			this.langRes1.EndInit();
		}
		#endregion ILRSable Members
	}
}
